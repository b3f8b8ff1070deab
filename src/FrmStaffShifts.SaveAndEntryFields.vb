' Records staff shift assignments and drives keyboard entry across the form's fields. Pressing
' Enter moves focus along fixed chains: CboInOut to DtpDate to TxtRemarks, TxtStartHrs to
' TxtEndHrs to CboShift, and DtpFrDate to DtpToDate to the view handler. From TxtRemarks, when the
' staff grid is hidden, it loads the grid and then calls Save. Save inserts one StaffShifts row
' per selected grid row inside a single transaction. Codes are read from combo text of the form
' "Name`Code" by taking the number after the backtick.
Imports System.Data.SqlClient
Partial Public Class FrmStaffShifts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind to these controls.
    ''' </summary>
    Public WithEvents CboVehicle As System.Windows.Forms.ComboBox
    Public WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Public WithEvents TxtStartHrs As System.Windows.Forms.TextBox
    Public WithEvents TxtEndHrs As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Validates the date, shift, remarks and user, asks for confirmation, then inserts rows taken
    ''' from MsfStaff rather than from cboStaff. The staff combo is only checked when the grid is
    ''' hidden.
    ''' </summary>
    Private Sub Save()
        Dim Acon As SqlConnection
        Dim TRANS As SqlTransaction
        Dim RowCnt As Integer
        Dim Acmd As SqlCommand
        Dim myreader As SqlDataReader
        Dim Bval As String = ""

        ' The user code comes from a label, and a zero result stops the save further down.
        upstaff = Val(lblUserCode.Text)

        ' Passing through the dd/MMM/yyyy string drops the time part, so DtpDate1 holds midnight
        ' of the chosen day. DtpChkDate is DtpRecDate less two days, so a DtpRecDate on the 10th
        ' gives the 8th.
        DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
        DtpChkDate.Value = Format(DateAdd(DateInterval.Day, -2, DtpRecDate.Value), "dd/MMM/yyyy")
        If DtpDate1.Value < DtpChkDate.Value Then
        End If
        ' The chosen day is rejected only when its midnight is later than DtpRecDate, so any date
        ' up to and including DtpRecDate's own day passes.
        If DtpDate1.Value > DtpRecDate.Value Then
            MsgBox("Not Accept Future Date") : Exit Sub
        End If
        ' The shift code is the number after the backtick, so "Night`3" gives 3. Codes 3, 4 and 5
        ' require non-blank remarks.
        If Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 3 Or Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 4 Or Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 5 Then
            If Trim(TxtRemarks.Text) = "" Then MsgBox("Fill Remarks") : TxtRemarks.Focus() : Exit Sub
        End If
        RowCnt = 0
        If Val(upstaff) = 0 Then MsgBox("Invalid User") : Exit Sub
        If MsfStaff.Visible = False Then
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) = 0 Then
                MsgBox("Invalid Staff Name") : cboStaff.Focus() : Exit Sub
            End If
        End If
        ' If the text has no backtick, InStr returns 0 and Mid reads from the first character, so
        ' a plain name gives Val 0 and is rejected here.
        If Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Shift") : CboShift.Focus() : Exit Sub
        End If

        ' MsgBox returns a number (vbYes is 6), which is stored in a string and read back with
        ' Val. When EntMode is neither 1 nor 2, Bval stays empty and the else branch reports "No
        ' Record Save".
        If EntMode = 1 Then Bval = MsgBox("Do You Want Add Record", vbQuestion + vbYesNo, "Lantalor Question?")
        If EntMode = 2 Then Bval = MsgBox("Do You Want Edit Record", vbQuestion + vbYesNo, "Lantalor Question?")
        If Val(Bval) = vbYes Then
            ' With On Error, any failure from here on jumps to SaveErr. Success simply falls
            ' through to the same label, so the label tells the two outcomes apart by
            ' Err.Description.
            On Error GoTo SaveErr
            Acon = New SqlConnection(MainStr) : Acon.Open()
            Acmd = New SqlCommand("Select * from sysobjects", Acon)
            myreader = Acmd.ExecuteReader : If myreader.IsClosed = False Then myreader.Close()
            ' A single transaction covers every insert of the loop, so the selected staff are
            ' committed or rolled back together.
            TRANS = Acon.BeginTransaction : Acmd.Transaction = TRANS
            With MsfStaff
                ' The loop starts at row 1, so row 0 is never inserted. Only rows with a non-zero
                ' Oper_Code and Sele set to Y produce an insert. If no row qualifies, the empty
                ' transaction is still committed and "SAVED" is shown.
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.Item(i, "Oper_Code") & "") <> 0 And UCase(Trim(.Item(i, "Sele") & "")) = "Y" Then
                        StrColumn = "Oper_Code,"
                        StrInsert = Val(.Item(i, "Oper_Code") & "") & ","

                        StrColumn = StrColumn & "Shifts,"
                        StrInsert = StrInsert & Val(Mid(Trim(CboShift.Text), InStr(Trim(CboShift.Text), "`") + 1)) & ","

                        StrColumn = StrColumn & "RDate,"
                        ' Dates are written as dd/MMM/yyyy literals, the same format the lookup
                        ' queries on this form use.
                        StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "Remarks,"
                        ' Remarks is the only value sent as a parameter. Every other value is
                        ' concatenated into the SQL text.
                        StrInsert = StrInsert & "@Remarks,"

                        StrColumn = StrColumn & "AutoManual,"
                        StrInsert = StrInsert & "'M',"


                        StrColumn = StrColumn & "UpStaff,"
                        StrInsert = StrInsert & Val(upstaff) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "uptime,"
                        ' Hour, minute and second are joined without zero padding, so 9:05:07 is
                        ' stored as 9:5:7.
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'" & "N" & "',"
                        StrColumn = StrColumn & "de"
                        StrInsert = StrInsert & "'" & "N" & "'"

                        Acmd.CommandText = "insert into StaffShifts(" & StrColumn & ") values (" & StrInsert & ")"
                        ' The command object is reused on every pass of the loop, so the parameter
                        ' list is cleared before @Remarks is added again.
                        Acmd.Parameters.Clear()
                        Acmd.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                        Acmd.ExecuteNonQuery()
                    End If
                Next
            End With
' An empty Err.Description means the loop finished without error. A non-empty one shows the
' message and rolls back every insert made so far.
SaveErr:    If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                TRANS.Rollback()
            Else
                TRANS.Commit()
                ' After the commit, the add button's handler is invoked directly with SKClick.
                MsgBox("SAVED ", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "LantaLor Message") : CmdAdd_Click(CmdAdd, SKClick)
            End If
            ' The connection is closed on both the commit and the rollback path.
            If Not Acon Is Nothing Then Acon.Close()
        Else
            MsgBox("No Record Save") : Exit Sub
        End If

    End Sub



    ''' <summary>
    ''' Repeats Save's date checks when Enter is pressed. A future date stops here with a message;
    ''' otherwise it clears the remarks box and moves focus to it.
    ''' </summary>
    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
            DtpChkDate.Value = Format(DateAdd(DateInterval.Day, -2, DtpRecDate.Value), "dd/MMM/yyyy")
            If DtpDate1.Value < DtpChkDate.Value Then
            End If
            If DtpDate1.Value > DtpRecDate.Value Then
                MsgBox("Not Accept Future Date") : Exit Sub
            End If
            TxtRemarks.Text = "" : TxtRemarks.Focus()
        End If
    End Sub


    Private Sub DtpDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDate.ValueChanged

    End Sub

    Private Sub CboShift_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboShift.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboShift_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboShift.SelectedIndexChanged

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    Private Sub CboVehicle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicle.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 fills the list from SubProduct items of category TRANS or LOADS and selects the first
    ''' one. Enter proposes starting hours from earlier records, then moves to TxtStartHrs.
    ''' </summary>
    Private Sub CboVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVehicle.KeyDown
        Dim myreader1 As SqlDataReader
        Dim Mval As Double
        If e.KeyCode = Keys.F1 Then
            CboVehicle = FillComboBox1(CboVehicle, "select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' and category in('TRANS','LOADS') order by Name", MainCon, "ALL", 1)
            If CboVehicle.Items.Count > 0 Then
                CboVehicle.Text = CboVehicle.Items(0)
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            Mval = 0
            ' This is the highest EndHrs in Production for the vehicle on or before the chosen
            ' date, read through TranCon. With no rows, MAX returns NULL, and appending "" lets
            ' Val turn it into 0.
            myreader1 = SKDATA("select max(EndHrs) Hrs from Production where isnull(de,'')<>'Y' and machineCode =" & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & " and Rdate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' ", TranCon)
            If myreader1.Read Then Mval = Val(myreader1("Hrs") & "")
            myreader1.Close()
            TxtStartHrs.Text = Val(Mval)
            Mval = 0
            myreader1 = SKDATA("select max(EndHrs) Hrs from StaffAttnd where isnull(de,'')<>'Y' and subcode =" & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & " and Adate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' ", MainCon)
            If myreader1.Read Then Mval = Val(myreader1("Hrs") & "")
            myreader1.Close()

            ' The StaffAttnd maximum replaces the Production one only if it is larger. With
            ' Production at 1200 and StaffAttnd at 1250, TxtStartHrs becomes 1250.
            If Val(Mval) > Val(TxtStartHrs.Text) Then
                TxtStartHrs.Text = Val(Mval)
            End If
            TxtStartHrs.Focus()
        End If
    End Sub

    Private Sub TxtStartHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStartHrs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtStartHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStartHrs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' End hours are cleared each time start hours are confirmed, so a stale value is not
            ' carried forward.
            TxtEndHrs.Text = "" : TxtEndHrs.Focus()
        End If
    End Sub

    Private Sub TxtStartHrs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStartHrs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStartHrs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStartHrs.TextChanged

    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter on the remarks box starts the save. When the grid is already visible, nothing happens
    ''' here.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 0 Then
                MsgBox("Shift is not Proper") : Exit Sub
            End If
            If MsfStaff.Visible = True Then Exit Sub
            Dim MyConn As SqlConnection
            Dim DaAdpt As SqlDataAdapter
            Dim DaSet As DataSet
            Dim DisStrQry As String = ""
            ' A staff code picked in cboStaff narrows the query to that one operator. Save still
            ' rejects a zero code while the grid is hidden, so this path saves a single operator.
            If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) > 0 Then
                DisStrQry = DisStrQry & " and Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1)))
            End If
            ' Every returned row is pre-marked Sele = 'Y', so Save inserts all of them. The Shifts
            ' column shows the name of the operator's latest shift dated before the chosen date.
            DisStrQry = "Select 'Y' Sele,OperName StaffName,Oper_Code,(select top 1 Department from Department where Departmentcode=M.DepartmentCode) Department,(select top 1 Designation from Designation where DesignationCode=M.DesignationCode) Designation," & _
            "(Select ShiftName from Shifts where ShiftCode=(select top 1 Shifts from StaffShifts where Oper_Code=M.Oper_Code and isnull(de,'')<>'Y' and RDate<'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' order by Rdate Desc)) Shifts from Operator M where isnull(de,'')<>'Y' " & DisStrQry
            DisStrQry = DisStrQry & " Order by Department,Designation,StaffName "
            MyConn = New SqlConnection : MyConn.ConnectionString = MainStr : MyConn.Open()
            DaAdpt = New SqlDataAdapter(DisStrQry, MyConn)
            ' The table name includes Node_Id, and the grid is bound to that same table name just
            ' below.
            DaSet = New DataSet : DaAdpt.Fill(DaSet, "StaffS" & Node_Id)
            MyConn.Close()
            With MsfStaff
                ' The DataSource is cleared first, so the grid rebinds to the new table even if
                ' the name has not changed.
                .DataSource = Nothing : .DataSource = DaSet.Tables("StaffS" & Node_Id) : .Refresh()
            End With
            Save()
        End If
    End Sub

    Private Sub TxtEndHrs_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEndHrs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEndHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEndHrs.KeyDown
        If e.KeyCode = Keys.Enter Then CboShift.Focus()
    End Sub

    Private Sub CboVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicle.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboVehicle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicle.SelectedIndexChanged

    End Sub

    Private Sub cboPost_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPost.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEndHrs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEndHrs.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboBranch1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch1.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter refills cboStaff, either with all operators or with those holding an open (no EndDate)
    ''' department entry in the chosen branch. F1 loads the branch list, selects its first entry,
    ''' then sends F4 to open the drop-down.
    ''' </summary>
    Private Sub CboBranch1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Blank text or "ALL" means no branch filter. Otherwise the branch code after the
            ' backtick is placed in the IN clause.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then : cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' order by OperName", MainCon, "", 1) : Else : cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(Trim(CboBranch1.Text), InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName", MainCon, "", 1) : End If
            cboStaff.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranch1 = FillComboBox1(CboBranch1, "select Branch Name,Branchcode Code from Branch where isnull(active,'')<>'N' order by Name", MainCon, "ALL", 1)
            If CboBranch1.Items.Count > 0 Then
                CboBranch1.Text = CboBranch1.Items(0)
            End If
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboBranch1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch1.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboBranch1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch1.SelectedIndexChanged

    End Sub

    Private Sub TxtEndHrs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEndHrs.TextChanged

    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub

    Private Sub Label26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label26.Click

    End Sub

    Private Sub CboInOut_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboInOut.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Only IN or OUT, in any case, are accepted. For every company code except SRR34, DtpDate is
    ''' set to the database server's current date and time before focus moves to it.
    ''' </summary>
    Private Sub CboInOut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboInOut.KeyDown
        Dim myreader As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(CboInOut.Text)) = "IN" Or UCase(Trim(CboInOut.Text)) = "OUT" Then
                If UCase(Trim(compcode)) <> "SRR34" Then
                    myreader = SKDATA("select getdate() Dates from Code", MainCon)
                    If myreader.Read Then
                        ' The hh:mm tt format keeps the time of day here, unlike the date-only
                        ' format used in Save.
                        DtpDate.Value = Format(myreader("Dates"), "dd/MMM/yyyy hh:mm tt")
                    End If
                    myreader.Close()
                End If
                DtpDate.Focus()
            Else
                MsgBox("Invalid Input")
            End If
        End If
    End Sub

    Private Sub CboInOut_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboInOut.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboInOut_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboInOut.SelectedIndexChanged

    End Sub

    Private Sub CboStaff1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff1.Enter
        BackColorSk(sender, 1)

    End Sub
End Class
