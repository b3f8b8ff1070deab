' Works out a salary slip's leave pay, conveyance, total and balance when Enter is pressed in the
' last leave field, and handles keys on the salary list grid. The Enter handler reads four leave
' counts and the period dates from the form and gets the period's day count from SQL Server. It
' then derives per-day salary, leave pay or leave deduction and the totals, storing them in shared
' form fields such as TotDays and TotLeaveDays. On the grid, D writes the current row to a text
' file and offers to print it, Escape hides the list, and Delete soft-deletes the payment's rows
' and then reloads the list.
Imports System.data
Imports System.Data.SqlClient
Partial Public Class frmSalary
    Inherits System.Windows.Forms.Form

    Private Sub TxtLML_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLML.KeyDown
        Dim Rsndays As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            TxtLeaveSalary.Text = ""
            ' Val turns a blank box into 0 and reads only the leading number, so empty leave
            ' fields add nothing.
            TotLeaveDays = Val(TxtLCL.Text) + Val(TxtLEL.Text) + Val(TxtLML.Text) + Val(TxtLSL.Text)
            ' DATEDIFF counts day boundaries, so the +1 makes the period inclusive: 1 Jan to 31
            ' Jan gives 30 + 1 = 31. Only the first returned row is read, and every row of
            ' SalaryMaster carries the same value.
            Rsndays = SKDATA("Select datediff(""D"",'" & Format(DtpSalaryFrDate.Value, "dd/MMM/yyyy") & "','" & Format(DtpSalaryToDate.Value, "dd/MMM/yyyy") & "')+1 as NoDays from SalaryMaster", MainCon)

            If Rsndays.Read = True Then
                ' If no row comes back, TotDays keeps whatever it held before, and only a zero
                ' value is replaced below.
                TotDays = Val(Rsndays("nodays") & "")
            End If
            ' The reader is closed here, before any later query is sent.
            Rsndays.Close()

            If Val(TotDays) = 0 Then
                TotDays = 30
            End If
            TxtConveyance.Text = ""
            If Val(TxtConveyDay.Text) > 0 Then
                ' Conveyance is paid only for days worked. For example, 31 days less 3 leave days
                ' at 50 a day gives 1400.
                TxtConveyance.Text = Val(TxtConveyDay.Text) * Val((Val(TotDays) - Val(TotLeaveDays)))
            End If
            TxtLeaveSalaryMonth.Text = ""
            TxtLeaveBonusMonth.Text = ""
            ' Per-day salary divides the salary by the period's days less the allowed leave
            ' (TxtLeaveMonth), and the "0" format rounds it to a whole number. For example, 29000
            ' / (31 - 2) = 1000.
            TxtSalaryDay.Text = Val(Val(Format(Val(Val(TxtSalary.Text) / Val(Val(TotDays) - Val(TxtLeaveMonth.Text))), "0")))
            ' Leave taken beyond the allowance gives a negative amount, which is a deduction: at
            ' 1000 a day with 2 allowed and 5 taken, that is 1000 × (2 - 5) = -3000. When taken
            ' equals allowed, neither branch runs and leave salary stays blank, so it counts as 0.
            If (Val(TotLeaveDays) - Val(TxtLeaveMonth.Text) > 0 And Val(TxtSalary.Text) > 0) Then
                'Over Leave Salary and 'Bonus Salary
                TxtLeaveSalaryMonth.Text = Format(Val(Val(TxtSalaryDay.Text) * Val(Val(TxtLeaveMonth.Text) - Val(TotLeaveDays))), "0")
                TxtLeaveSalary.Text = Val(TxtLeaveSalaryMonth.Text)
            ElseIf (Val(TotLeaveDays) - Val(TxtLeaveMonth.Text) < 0 And Val(TxtSalary.Text) > 0) Then
                'Balance Leave Salary and 'Bonus Salary
                TxtLeaveSalaryMonth.Text = Format(Val(Val(TxtSalaryDay.Text) * Val(Val(TxtLeaveMonth.Text) - Val(TotLeaveDays))), "0")
                ' Unused leave also earns the per-day bonus. With 2 allowed, 1 taken and a bonus
                ' of 100, that is 1000 + 100 = 1100 in total.
                TxtLeaveBonusMonth.Text = Format(Val(Val(Val(TxtLeaveMonth.Text) - Val(TotLeaveDays)) * Val(TxtLeaveBonus.Text)), "0")
                TxtLeaveSalary.Text = Val(TxtLeaveSalaryMonth.Text) + Val(TxtLeaveBonusMonth.Text)
            End If
            ' Earnings include the leave amount, so a leave deduction lowers the total here,
            ' before the other deductions are taken off below.
            TxtTotal.Text = Val(TxtBasic.Text) + Val(TxtDA.Text) + Val(TxtHRA.Text) + Val(TxtEmployerPF.Text) + Val(TxtEmployerESI.Text) + Val(TxtConveyance.Text) + Val(TxtLeaveSalary.Text) + Val(TxtOthers.Text)
            TxtBalance.Text = Val(TxtTotal.Text) - (Val(TxtPF.Text) + Val(TxtESI.Text) + Val(TxtOthDeductions.Text) + Val(TxtCredit.Text))
            TxtTotal.Focus()
        End If
    End Sub

    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        If e.KeyCode = Keys.D Then
            With DataView
                ' File number 1 is opened for output, which replaces any earlier contents. The
                ' Finally block below always closes it, even if reading a grid cell fails.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                Try
                ' Val turns the numeric codes into numbers, so a non-numeric value is written as
                ' 0.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value)) 'heading
                PrintLine(1, "CusCode" & Space(4) & ":" & Val(.Item("CusCode", .CurrentRow.Index).Value)) 'heading
                PrintLine(1, "Oper_Code" & Space(4) & ":" & Val(Trim(.Item("Oper_Code", .CurrentRow.Index).Value))) 'heading
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value)) 'heading
                ' BillDate is taken from the FromDate column, and both dates are written as
                ' dd/MMM/yyyy.
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("FromDate", .CurrentRow.Index).Value, "dd/MMM/yyyy")) 'heading
                PrintLine(1, "TranDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy")) 'heading
                Finally
                    FileClose(1)
                End Try
                ' MsgReturn is preset to "No", so printing happens only if the dialog sets it to
                ' "Yes". The other Msg fields pass the text, title and options to the shared
                ' FrmMsgBox1.
                MsgReturn = "No"
                MsgMessage = "Do You Want Print ?"
                MsgTitle = "S.Solsatro"
                MsgShow = "2"
                MsgFocus = "1"
                FrmMsgBox1.ShowDialog()
                If MsgReturn = "Yes" Then
                    SalPrint()
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then
                ' The flag stays False unless SKCREATE reports success for the whole batch.
                Dim AllDeleted As Boolean
                AllDeleted = False
                ' Soft delete: rows are marked de='Y' with staff, date and time, and Transfered is
                ' cleared. Rows already marked are skipped. The four updates go to the server as one
                ' batch in one transaction; with XACT_ABORT an error in any of them rolls them all
                ' back, so the payment's rows are marked together or not at all. SalaryTran is in the
                ' main database and is reached by its three-part name, as the save does; the linked
                ' tables are in the transaction database. Rows are matched on the full key RefNo,
                ' RecIssNo, Branch, YearControl, RDate, cash counter and node, with single quotes
                ' doubled in text values.
                If SKCREATE("SET XACT_ABORT ON BEGIN TRAN Update " & MainCon.Database & "..SalaryTran set Transfered='',de='Y',destaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where rno=" & Val(DataView.Item("RNo", DataView.CurrentRow.Index).Value) & " and isnull(de,'')<>'Y' " & _
                            "Update OutStanding set Transfered='',de='Y',destaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value & "") & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value & "") & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value & "") & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value & ""), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value & ""), "'", "''") & "' " & _
                            "Update CollTran  set Transfered='',de='Y',destaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' " & _
                            "Update Collection  set Transfered='',de='Y',destaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' COMMIT TRAN", TranCon) = True Then
                    AllDeleted = True
                End If
                If AllDeleted = True Then
                    ' The list is reloaded by calling the View button's handler directly, so rows
                    ' now marked deleted show up as such or drop out, as that handler decides.
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Fail")
                End If
            End If
        End If
    End Sub
End Class
