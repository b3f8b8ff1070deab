' Handles keys on the incentive grid MsfIncentive. Space toggles the selection mark in column 1 of
' the current row, Ctrl+A and Ctrl+R mark or clear every data row, Escape hides the frame, P
' prints the grid and F4 saves it to an .xls file and opens it in Excel. F3 posts the marked rows
' as StaffCommission records. It first checks the generate flag, asks for confirmation and a
' password, then waits until BControl is unlocked. It then opens a SqlClient transaction on
' TranCon and an ADO transaction on ADOMainCon, allocates the reference and issue numbers, flags
' earlier automatic rows in the date range as deleted and inserts one row per marked line. Both
' transactions commit together when the code falls through to Lineerr with no error, and roll back
' together when an error is raised.
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row 0 of the grid is the fixed header, so every loop here starts at row 1 and column 1 holds
    ''' the selection mark.
    ''' </summary>
    Private Sub MsfIncentive_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfIncentive.KeyDown
        If e.KeyCode = Keys.Space Then
            With MsfIncentive
                ' Appending an empty string turns a null cell into text before UCase and Trim. Any
                ' value other than Y (in any case) counts as unmarked, so Space on such a row sets
                ' it to Y.
                If UCase(Trim(.Item(.Row, 1) & "")) = "Y" Then
                    .Item(.Row, 1) = ""
                Else
                    .Item(.Row, 1) = "Y"
                End If
            End With
        ElseIf (e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control) Then
            With MsfIncentive
                ' With only the header row present this loop does nothing.
                For i As Integer = 1 To .Rows.Count - 1
                    .Item(i, 1) = "Y"
                Next
            End With
        ElseIf (e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control) Then
            With MsfIncentive
                For i As Integer = 1 To .Rows.Count - 1
                    .Item(i, 1) = ""
                Next
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            FrameIncentive.Visible = False
        ElseIf e.KeyCode = Keys.F3 Then
            ' Generate is a flag held outside this handler, and posting is refused until it is
            ' True.
            If Generate = False Then
                MsgBox("Kindly Generate First")
                Exit Sub
            End If
            If MsgBox("Do You Want UpDate", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Mason") = vbYes Then
                With MsfIncentive
                    ' The password is collected through the shared FrmMsgBox dialog, which
                    ' exchanges data through the MsgReturn, MsgMessage, MsgTitle and MsgShow
                    ' variables. MsgReturn is cleared first so that a dialog closed without input
                    ' fails the check.
                    MsgReturn = ""
                    MsgMessage = "Enter Password"
                    MsgTitle = "J.Mason"
                    FrmMsgBox.TxtInput.PasswordChar = "*"
                    FrmMsgBox.TxtInput.Text = ""
                    MsgShow = "3"
                    FrmMsgBox.ShowDialog()
                    ' PasswordChar is reset once the dialog closes so that later users of the same
                    ' dialog see plain text.
                    FrmMsgBox.TxtInput.PasswordChar = ""
                    ' The check trims the input and compares it case-insensitively, and any
                    ' mismatch leaves before anything is read or written.
                    If UCase(Trim(MsgReturn)) <> "*1" Then
                        MsgBox("Invalid  Password")
                        Exit Sub
                    End If
                    Dim rs As New ADODB.Recordset
                    Dim I As Integer
                    Dim YearControl As String
                    ' FrDate may not be later than the server date held on MainForm.
                    If DtpFrDate.Value > MainForm.DtpServerDate.Value Then MsgBox("Not Accept Future Date ") : Exit Sub
                    ' Combo texts carry a code after a backtick, and Mid from the character after
                    ' the first backtick takes that code, so "Main`12" gives 12. With no backtick
                    ' InStr returns 0 and Val parses the whole text.
                    If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then MsgBox("Project Name Empty") : Exit Sub
                    Dim Msgans, Mess As String
                    Msgans = ""
                    Msgans = vbYes
                    If Msgans = vbYes Then
                        ' From here any runtime error jumps to Lineerr, which can roll back and
                        ' restart at TransactionHere.
                        On Error GoTo Lineerr
                        Dim CmdBCont As New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' Retry target: a retry reruns the parameter lookups, the lock wait and the whole posting from the
' beginning.
TransactionHere:
                        ' TransFlag is reset on every pass so that a retry that fails before the
                        ' transactions open does not roll back.
                        Dim TransFlag As Integer = 0
                        Dim DupAns As Integer = 0
                        Dim RSC As SqlClient.SqlDataReader
                        Dim CrCode As Double
                        ' CREDITCODE must be a nonzero ParamLong, or posting stops before any
                        ' transaction. It becomes AgainstCusCode when CHKCUSTOMER is checked.
                        RSC = SKDATA("select * from paramcontrol where paramcode='CREDITCODE'", MainCon)
                        If RSC.Read Then If Not RSC!paramlong Is DBNull.Value Then CrCode = RSC!ParamLong
                        If Val(CrCode) = 0 Then MsgBox("Please Fill ParamControl Set CREDIT Account Code") : TxtBal.Focus() : Exit Sub
                        Dim discode As Double = 0
                        RSC = SKDATA("select * from paramcontrol where paramcode='DISCOUNTCODE'", MainCon)
                        If RSC.Read Then If Not RSC!paramlong Is DBNull.Value Then discode = RSC!ParamLong
                        ' DISCOUNTCODE must also be set to a nonzero value before posting goes on.
                        If Val(discode) = 0 Then MsgBox("Please Fill ParamControl Set DISCOUNTCODE Account Code") : TxtBal.Focus() : Exit Sub
                        Dim RefNo As Double
                        ' Polls BControl for a row whose Lok is not 'Y'. The first 999 empty reads
                        ' loop again without any pause. From the 1000th on, each empty read asks
                        ' the user whether to retry, and No leaves without saving.
                        While True
                            RSC = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                            If RSC.Read Then
                                If Not RSC!RefNo Is DBNull.Value Then RefNo = RSC!RefNo
                                YearControl = IIf((RSC!YearControl & "") = "", "", RSC!YearControl)
                                If RSC.IsClosed = False Then RSC.Close()
                                Exit While
                            Else
                                If RSC.IsClosed = False Then RSC.Close()
                                DupAns = DupAns + 1
                                If DupAns < 1000 Then
                                Else
                                    Mess = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                                    If Mess <> vbYes Then
                                        MsgBox("Sorry this Record Not Save")
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End While
                        ' Transactions open only after the lock has been seen free, and all later
                        ' TranCon statements must carry TRANS.
                        TRANS = TranCon.BeginTransaction
                        ADOMainCon.BeginTrans()
                        ' TransFlag set to 1 marks that both transactions are open. An error raised
                        ' before this point reaches Lineerr with nothing to roll back.
                        TransFlag = 1
                        ' MainCon is closed if already open so that Open below does not fail.
                        ' BControl is read inside the transaction, which holds its row until the
                        ' commit.
                        If MainCon.State Then MainCon.Close()
                        CmdBCont = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock, holdlock)", TranCon, TRANS)
                        MainCon.Open()
                        CmdBCont.ExecuteNonQuery()
                        MainForm.RSS = CmdBCont.ExecuteReader
                        ' RecIssNo stays 1 when CashCounter gives no issue number.
                        Dim RecIssNo As Long = 1
                        RefNo = 0
                        YearControl = ""
                        If MainForm.RSS.Read Then
                            ' The reference number actually used is read again here as RefNo+1.
                            ' The read in the wait loop only confirms the lock is free. RefNo was
                            ' reset to 0 above, so a missing row or null RefNo gives 0.
                            If Not MainForm.RSS!RefNo Is DBNull.Value Then RefNo = MainForm.RSS!RefNo + 1
                            YearControl = IIf((MainForm.RSS!YearControl & "") = "", "", MainForm.RSS!YearControl)
                        End If
                        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                        ' For the three listed compcode values the issue number comes from the
                        ' selected cash counter's own row. Otherwise the highest OutStandIssueNo
                        ' over all counters is used, so all counters share one sequence.
                        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "HEADS" Then
                            rs = SKDATAADODB("Select * from CashCounter where cashcountercode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "'", ADOMainCon)
                        Else
                            rs = SKDATAADODB("Select max(OutStandIssueNo) OutStandIssueNo,max(OutStandReceiptNo) OutStandReceiptNo from CashCounter ", ADOMainCon)
                        End If
                        ' Example: a stored OutStandIssueNo of 41 gives RecIssNo 42, while a null
                        ' value leaves it at 1.
                        If rs.BOF = False Then If Not rs("OutStandIssueNo").Value Is DBNull.Value Then RecIssNo = rs("OutStandIssueNo").Value + 1
                        If Not rs.State Then rs.Close()
                        ' The condition 1=2 returns no rows. The command is used only as a
                        ' reusable carrier enlisted in TRANS, and its CommandText is replaced for
                        ' each statement.
                        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from StaffCommission where 1=2", TranCon)
                        MainForm.StrSqlT.Transaction = TRANS
                        ' EntMode 2 re-posts an existing receipt. It reuses EReceiptNo, stores
                        ' RefNo without setting Lok, and flags that receipt's rows for the given
                        ' RefNo, year and date as deleted. A new entry instead sets Lok to 'Y' and
                        ' advances the counter's OutStandIssueNo.
                        If EntMode = 2 Then

                            RecIssNo = EReceiptNo
                            MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RefNo
                            MainForm.StrSqlT.ExecuteNonQuery()
                            ' Deletion is a soft flag: de becomes 'Y', the staff code, date and
                            ' hour:minute:second time are recorded and Transfered is cleared.
                            MainForm.StrSqlT.CommandText = "Update StaffCommission set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo) & " and Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
                            MainForm.StrSqlT.ExecuteNonQuery()
                        Else
                            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNo
                            MainForm.StrSqlT.ExecuteNonQuery()
                            If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "HEADS" Then
                                ADOMainCon.Execute("Update Cashcounter set OutStandIssueNo=" & RecIssNo & "  where cashcountercode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "'")
                            Else
                                ADOMainCon.Execute("Update Cashcounter set OutStandIssueNo=" & RecIssNo)
                            End If
                        End If
                        ' Every row not yet deleted whose Remarks begins with Auto- and whose
                        ' RDate falls between FrDate and ToDate is flagged deleted with reason
                        ' AUTO-Re UpDate. Posting the same range again therefore replaces the
                        ' earlier automatic rows rather than adding to them.
                        MainForm.StrSqlT.CommandText = "Update StaffCommission set Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DelReason='AUTO-Re UpDate',de='Y',DeStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Remarks,'') like 'Auto-%' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
                        MainForm.StrSqlT.ExecuteNonQuery()
                        ' Only rows marked Y in the Sele column that have a nonzero CusCode and
                        ' Oper_Code are inserted, and all others are skipped without notice.
                        For I = 1 To .Rows.Count - 1
                            If UCase(Trim(.Item(I, "Sele") & "")) = "Y" Then
                                If Not Val(Trim(.Item(I, "CusCode") & "")) = 0 And Not Val(Trim(.Item(I, "Oper_Code") & "")) = 0 Then
                                    ' StrColumn and StrInsert grow in step, one name and one value
                                    ' at a time, so their orders must match. Any added column
                                    ' needs both lines at the same position.
                                    StrColumn = "CusCode,"
                                    StrInsert = Val(Trim(.Item(I, "CusCode") & "")) & ","
                                    StrColumn = StrColumn & "AgainstCusCode,"
                                    ' When checked, the row is posted against the CREDITCODE
                                    ' account instead of the row's own customer.
                                    If CHKCUSTOMER.Checked Then
                                        StrInsert = StrInsert & CrCode & ","
                                    Else
                                        StrInsert = StrInsert & Val(Trim(.Item(I, "CusCode") & "")) & ","
                                    End If
                                    StrColumn = StrColumn & "RDate,"
                                    StrInsert = StrInsert & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"

                                    ' BillDate is included only when DtpTranDate is checked, and
                                    ' even then it takes FrDate, not the transaction date.
                                    If DtpTranDate.Checked = True Then
                                        StrColumn = StrColumn & "BillDate,"
                                        StrInsert = StrInsert & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"
                                    End If
                                    StrColumn = StrColumn & "Details,"
                                    ' Details, SName and Remarks go in as named parameters, which
                                    ' are bound after the statement text is complete.
                                    StrInsert = StrInsert & "@Details,"
                                    StrColumn = StrColumn & "SName,"
                                    StrInsert = StrInsert & "@SName,"
                                    StrColumn = StrColumn & "Oper_Code,"
                                    StrInsert = StrInsert & Val(Trim(.Item(I, "Oper_Code") & "")) & ","
                                    StrColumn = StrColumn & "cnt,"
                                    StrInsert = StrInsert & Val(Trim(.Item(I, "Cnt") & "")) & ","
                                    StrColumn = StrColumn & "BillAmount,"
                                    ' Val turns a blank or non-numeric cell into 0, so the amount
                                    ' is written as 0.00.
                                    StrInsert = StrInsert & Format(Val(Trim(.Item(I, "Amount") & "")), "0.00") & ","
                                    StrColumn = StrColumn & "DueDate,"
                                    StrInsert = StrInsert & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"
                                    StrColumn = StrColumn & "BillNo,"
                                    ' Example: counter code "C1", RecIssNo 42, YearControl "24" and
                                    ' branch 3 build the bill number "CPC142-243".
                                    StrInsert = StrInsert & "'CP" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "" & Val(RecIssNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                                    StrColumn = StrColumn & "BType,"
                                    StrInsert = StrInsert & "'CPAY',"
                                    StrColumn = StrColumn & "Amount,"
                                    StrInsert = StrInsert & Format(Val(Trim(.Item(I, "CommAmt") & "")), "0.00") & ","
                                    StrColumn = StrColumn & "RefNo,"
                                    StrInsert = StrInsert & RefNo & ","
                                    StrColumn = StrColumn & "RecIssNo,"
                                    StrInsert = StrInsert & Val(RecIssNo) & ","
                                    StrColumn = StrColumn & "YearControl,"
                                    ' YearControl is written as quoted text, while RefNo and
                                    ' RecIssNo go in as numbers.
                                    StrInsert = StrInsert & "'" & YearControl & "',"
                                    StrColumn = StrColumn & "Remarks,"
                                    StrInsert = StrInsert & "@Remarks,"
                                    StrColumn = StrColumn & "Node_Id,"
                                    StrInsert = StrInsert & "'" & Node_Id & "',"
                                    StrColumn = StrColumn & "CashCounterCode,"
                                    StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"
                                    StrColumn = StrColumn & "Branch,"
                                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                                    StrColumn = StrColumn & "ProjectCode,"
                                    StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                                    StrColumn = StrColumn & "updated,"
                                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                    StrColumn = StrColumn & "upstaff,"
                                    StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                                    StrColumn = StrColumn & "uptime,"
                                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                    StrColumn = StrColumn & "edi,"
                                    StrInsert = StrInsert & "'N',"
                                    StrColumn = StrColumn & "de,"
                                    StrInsert = StrInsert & "'N',"
                                    StrColumn = StrColumn & "RecPay,"
                                    StrInsert = StrInsert & "'M',"
                                    StrColumn = StrColumn & "Flag,"
                                    StrInsert = StrInsert & "'IC',"
                                    StrColumn = StrColumn & "EntryPoint,"
                                    StrInsert = StrInsert & "'INCENTIVE TRANS',"
                                    ' RecIss is the last column and has no trailing comma, which
                                    ' closes both lists.
                                    StrColumn = StrColumn & "RecIss"
                                    StrInsert = StrInsert & "'R'"
                                    MainForm.StrSqlT.CommandText = "insert into StaffCommission(" & StrColumn & ") values (" & StrInsert & ")"
                                    ' The same command object serves every insert, so the previous
                                    ' row's parameters must be cleared first.
                                    MainForm.StrSqlT.Parameters.Clear()
                                    MainForm.StrSqlT.Parameters.AddWithValue("@Details", Trim(.Item(I, "Details") & ""))
                                    MainForm.StrSqlT.Parameters.AddWithValue("@SName", Trim(.Item(I, "Name") & ""))
                                    ' The AUTO- prefix on Remarks is what the range clean-up
                                    ' matches the next time this range is posted.
                                    MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", "AUTO-" & Trim(.Item(I, "Details") & ""))
                                    MainForm.StrSqlT.ExecuteNonQuery()
                                End If
                            End If
                        Next
                        ' Releases the BControl lock. Because this runs inside TRANS, other users
                        ' see the release only after the commit.
                        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
                        MainForm.StrSqlT.ExecuteNonQuery()

' Control reaches here both by falling through after the last insert and by an error jump. An
' empty Err.Description marks the success path.
Lineerr:
                        If Trim(Err.Description) <> "" Then
                            ' Yes rolls both transactions back and restarts at TransactionHere,
                            ' while No rolls back and leaves without saving. Err.Description is
                            ' cleared so the next pass does not see the old error.
                            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                                Err.Description = ""
                                If TransFlag = 1 Then TRANS.Rollback() : ADOMainCon.RollbackTrans()
                                Err.Description = ""
                                Resume TransactionHere
                            Else
                                Err.Description = ""
                                If TransFlag = 1 Then TRANS.Rollback() : ADOMainCon.RollbackTrans()
                            End If
                        Else
                            ' Commits the SqlClient transaction first, then the ADO one.
                            TRANS.Commit() : ADOMainCon.CommitTrans()
                            MsgBox("UpDate Success")
                        End If
                    Else
                        MsgBox("No Record Save")
                    End If
                End With
            End If
        ElseIf e.KeyCode = Keys.P Then
            Dim heading As String
            heading = "INCENTIVE REPORT " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' Page margins are in hundredths of an inch, so these give 1 inch at the sides, 2 at
            ' the top and 2.5 at the bottom.
            Dim ps As PrintDocument = MsfIncentive.PrintParameters.PrintDocument
            With ps.DefaultPageSettings
                .Landscape = False
                .Margins.Left = 100
                .Margins.Top = 200
                .Margins.Bottom = 250
                .Margins.Right = 100
            End With
            ' Page setup and preview dialogs appear before printing. In the footer, {0} and {1}
            ' become the page number and page count, and the tabs set its position.
            MsfIncentive.PrintGrid("INCENTIVEREPORT", PrintGridFlags.ExtendLastCol Or PrintGridFlags.FitToPage Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPreviewDialog, heading, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SaveExcel As New SaveFileDialog
            Dim FileName As String = ""
            ' The filter offers only .xls files.
            SaveExcel.Filter = "(*.xls)|*.xls"
            If SaveExcel.ShowDialog() = DialogResult.OK Then
                FileName = SaveExcel.FileName
            End If
            SaveExcel.Dispose()
            ' A cancelled dialog leaves FileName empty, which ends the export here.
            If Trim(FileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells writes the header row to the file as well.
            MsfIncentive.SaveExcel(FileName, "INCENTIVE REPORT", FileFlags.IncludeFixedCells)
            Dim exapp As Object
            exapp = Nothing
            ' Resume Next keeps a missing Excel from raising an error and leaves exapp as Nothing.
            ' GoTo 0 then restores normal error raising, and the file is already saved even when
            ' Excel is absent.
            On Error Resume Next
            exapp = CreateObject("Excel.Application")
            On Error GoTo 0
            If exapp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", _
                       MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Excel is late-bound through Object, so these calls are resolved only at run time.
            exapp.Workbooks.Open(FileName)
            exapp.Visible = True
        End If

    End Sub
End Class
