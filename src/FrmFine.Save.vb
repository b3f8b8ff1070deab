' Saves a fine payment entry into FineTrans, taking its reference number from BControl and its
' receipt number from CashCounter. SAVE first checks the form and asks the user to confirm unless
' BulkUpdate is set. It then reads two paramcontrol account codes and waits until BControl is not
' locked. Next it opens a SqlTransaction on TranCon and an ADO transaction on ADOMainCon. Inside
' both it locks the BControl row, derives the numbers, writes the rows and commits, and a single
' handler at L1 rolls both back and can restart at L2. CashCounterCommand builds the parameterized
' ADO commands used for the per-counter CashCounter read and update.
Imports System.Data.SqlClient

Partial Public Class FrmFine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrColumn and StrInsert are built in lockstep by SAVE, so the n-th column name lines up with
    ''' the n-th value in the final INSERT; both are reassigned from scratch on every build.
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' SqlTransaction on TranCon for the current save; the L1 handler rolls it back only when
    ''' StartFlag is 1.
    ''' </summary>
    Dim TRANS As SqlTransaction

    ''' <summary>
    ''' Keys of the FineTrans row being edited: when EntMode is 2, SAVE reuses EReceiptNo as the
    ''' receipt number and matches the old row on all three, but SAVE never assigns them.
    ''' </summary>
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim ERefNo As Double

    ''' <summary>
    ''' SAVE passes this button as the sender when it calls CmdAdd_Click after an interactive save.
    ''' </summary>
    Public WithEvents CmdAdd As System.Windows.Forms.Button


    ''' <summary>
    ''' Combo boxes hold "text`code"; each code is Val of the text after the first backtick, so
    ''' "Cash`25" gives 25, while text without a backtick is parsed whole and usually yields 0.
    ''' </summary>
    Private Sub SAVE()
        Dim CreditCode As Double
        Dim RSS As New ADODB.Recordset
        ' StartFlag is 0 before the transactions begin, 1 while they are open and 2 after commit;
        ' the L1 handler uses it to choose between rollback and a plain report.
        Dim StartFlag As Integer
        Dim CurRefNo As Double
        Dim CurReceiptNo As Long
        Dim YearNo As String
        Dim StrYesNo As String
        Dim StrSql As SqlCommand
        Dim RsHeavy As SqlDataReader
        Dim EntryCount As Integer
        Dim DiscountCode As Double
        Dim CashCounterCode As String

        Dim YesNo As String

        '*****Validation

        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Name")
            Exit Sub
        End If

        ' Dates later than the server date held on MainForm are refused; the same date passes.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            Exit Sub
        End If

        If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then
            MsgBox("Project Name Empty")
            Exit Sub
        End If

        If Val(TxtAmount.Text) = 0 Then
            MsgBox("Invalid Amount")
            Exit Sub
        End If

        ' In interactive mode, an EntMode other than 1 or 2 leaves YesNo empty and ends at "No
        ' Record Save"; BulkUpdate skips both prompts.
        YesNo = ""

        If BulkUpdate = False Then
            '*****Messages
            If EntMode = 1 Then
                YesNo = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
            End If

            If EntMode = 2 Then
                YesNo = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
            End If
        Else
            YesNo = vbYes
        End If
        '*****Messages

        If YesNo = vbYes Then
            ' From here on any runtime error jumps to L1.
            On Error GoTo L1
            StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' Restart point after a rolled-back failure, so counters reset and both account codes are read
' again on each attempt.
L2:
            StartFlag = 0
            EntryCount = 0

            ' A missing row or a NULL ParamLong leaves CreditCode at 0 and stops the save before
            ' any transaction starts.
            RsHeavy = SKDATA("select * from paramcontrol where paramcode='CREDITCODE'", MainCon)
            If RsHeavy.Read Then
                If RsHeavy("paramlong") Is DBNull.Value = False Then
                    CreditCode = RsHeavy("ParamLong")
                End If
            End If

            If Val(CreditCode) = 0 Then
                MsgBox("Please Fill ParamControl Set CREDIT Account Code")
                TxtBal.Focus()
                Exit Sub
            End If


            DiscountCode = 0
            RsHeavy = SKDATA("select * from paramcontrol where paramcode='DISCOUNTCODE'", MainCon)
            If RsHeavy.Read Then
                If RsHeavy("paramlong") Is DBNull.Value = False Then
                    DiscountCode = RsHeavy("ParamLong")
                End If
            End If

            If Val(DiscountCode) = 0 Then
                MsgBox("Please Fill ParamControl Set DISCOUNTCODE Account Code")
                TxtBal.Focus()
                Exit Sub
            End If


            ' Polls BControl on TranCon until its row has Lok other than 'Y'; the RefNo and
            ' YearControl read here are replaced by the locked read further down.
            While True

                RsHeavy = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If RsHeavy.Read Then
                    If RsHeavy("RefNo") Is DBNull.Value = False Then
                        CurRefNo = RsHeavy("RefNo")
                    End If

                    YearNo = IIf((RsHeavy("YearControl") & "") = "", "", RsHeavy("YearControl"))

                    If RsHeavy.IsClosed = False Then RsHeavy.Close()
                    Exit While
                End If

                If RsHeavy.IsClosed = False Then RsHeavy.Close()
                ' After 1000 failed polls, every further failed poll asks the user, and No
                ' abandons the save with nothing written.
                EntryCount = EntryCount + 1
                If EntryCount >= 1000 Then
                    StrYesNo = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                    If StrYesNo <> vbYes Then
                        MsgBox("Sorry this Record Not Save")
                        Exit Sub
                    End If
                End If

            End While

            ' Both transactions start together and are committed or rolled back together at L1.
            TRANS = TranCon.BeginTransaction
            ADOMainCon.BeginTrans()

            StartFlag = 1

            ' MainCon is closed and reopened. BControl is then read through the TRANDB-qualified
            ' name inside the transaction, which holds its row until the commit.
            If StrSql.Connection.State <> ConnectionState.Closed Then StrSql.Connection.Close()

            StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            StrSql.Connection.Open()
            StrSql.ExecuteNonQuery()

            ' updlock and holdlock keep the BControl row locked under TRANS until commit or
            ' rollback, so a second saver waits here and then reads the already advanced RefNo;
            ' for example RefNo 100 gives CurRefNo 101, and NULL or no row gives 0.
            MainForm.RSS = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock, holdlock)", TranCon, TRANS).ExecuteReader

            CurReceiptNo = 1
            CurRefNo = 0
            YearNo = ""
            If MainForm.RSS.Read Then
                If MainForm.RSS("RefNo") Is DBNull.Value = False Then
                    CurRefNo = MainForm.RSS("RefNo") + 1
                End If

                YearNo = IIf((MainForm.RSS("YearControl") & "") = "", "", MainForm.RSS("YearControl"))
            End If

            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' Kept as trimmed text, not passed through Val, because it goes into BillNo and the
            ' CashCounterCode column.
            CashCounterCode = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))
            ' For GIRIS, YERCD and HEADS receipt numbers run per cash counter; for any other
            ' company the highest OutStandIssueNo over all counters is used, so 41 gives receipt
            ' 42, and no row or NULL keeps 1.
            If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "HEADS" Then
                RSS = CashCounterCommand("Select * from CashCounter where cashcountercode=?", CashCounterCode).Execute()
            Else
                RSS = resChanger.SKDATAADODB("Select max(OutStandIssueNo) OutStandIssueNo,max(OutStandReceiptNo) OutStandReceiptNo from CashCounter ", ADOMainCon)
            End If

            If RSS.BOF = False Then
                If (Not (RSS.Fields("OutStandIssueNo").Value Is DBNull.Value)) Then CurReceiptNo = RSS.Fields("OutStandIssueNo").Value + 1
            End If

            If Not RSS.State Then RSS.Close()
            ' StrSqlT carries every statement under TRANS; its initial text is replaced before
            ' each execution.
            MainForm.StrSqlT = New SqlCommand("select * from FineTrans where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS


            ' An edit keeps the original receipt number but takes a new RefNo, and flags the old
            ' row Edi='R', de='Y' with the user and time. If the picker date differs from the old
            ' row's Rdate, no row is flagged. Lok is not set and the cash counter is not advanced
            ' here.
            If EntMode = 2 Then
                CurReceiptNo = EReceiptNo
                MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & CurRefNo
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update FineTrans set Transfered='',Edi='R',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo) & " and Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
                MainForm.StrSqlT.ExecuteNonQuery()
            Else
                ' Setting Lok='Y' inside the transaction means a rollback also clears the lock.
                ' The commit at the end keeps the lock only until the release below.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & CurRefNo
                MainForm.StrSqlT.ExecuteNonQuery()


                ' Add mode stores the receipt just used, per counter for the three company codes,
                ' otherwise on every CashCounter row, which keeps the max-based numbering in step.
                If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "HEADS" Then
                    CashCounterCommand("Update Cashcounter set OutStandIssueNo=" & CurReceiptNo & "  where cashcountercode=?", CashCounterCode).Execute()
                Else
                    ADOMainCon.Execute("Update Cashcounter set OutStandIssueNo=" & CurReceiptNo)
                End If


            End If

            StrColumn = "CusCode,"

            StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "AgainstCusCode,"

            ' AgainstCusCode is the credit account when CHKCUSTOMER is checked, otherwise the
            ' party again.
            If CHKCUSTOMER.Checked = True Then
                StrInsert = StrInsert & CreditCode & ","
            Else
                StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            End If


            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"


            ' BillDate is written only when the picker's checkbox is ticked; RDate and DueDate
            ' always get the picker date.
            If DtpTranDate.Checked = True Then
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            End If

            StrColumn = StrColumn & "DueDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "BillNo,"
            StrInsert = StrInsert & "@BillNo,"

            StrColumn = StrColumn & "BType,"
            StrInsert = StrInsert & "'CPAY',"

            StrColumn = StrColumn & "Amount,"

            ' Two decimals are fixed, so "12.5" is stored as 12.50.
            StrInsert = StrInsert & Format(Val(TxtAmount.Text), "0.00") & ","

            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & CurRefNo & ","


            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & Val(CurReceiptNo) & ","

            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YearNo & "',"

            StrColumn = StrColumn & "Remarks,"
            ' Remarks, BillNo and CashCounterCode are bound as parameters added just before the
            ' insert; every other value is inlined.
            StrInsert = StrInsert & "@Remarks,"

            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"


            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "@CashCounterCode,"


            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "ProjectCode,"
            StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","


            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"


            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","

            StrColumn = StrColumn & "uptime,"
            ' Time parts are not zero-padded, so 9:05:07 is written as 9:5:7.
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            ' edi and de are 'N' on a new row, unlike the 'R' and 'Y' an edit writes on the row it
            ' replaces.
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "RecPay,"
            StrInsert = StrInsert & "'" & "M" & "',"

            StrColumn = StrColumn & "Flag,"
            StrInsert = StrInsert & "'" & "FI" & "',"

            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'" & "FINE TRANS" & "',"

            ' Last pair in both lists, so neither gets a trailing comma.
            StrColumn = StrColumn & "RecIss"
            StrInsert = StrInsert & "'" & "I" & "'"

            MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
            ' BillNo joins "CP", counter, receipt, "-", year and branch: counter "5", receipt 42,
            ' year "A", branch 3 give "CP542-A3".
            MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", "CP" & CashCounterCode & Val(CurReceiptNo) & "-" & YearNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
            MainForm.StrSqlT.Parameters.AddWithValue("@CashCounterCode", CashCounterCode)
            MainForm.StrSqlT.CommandText = "insert into FineTrans(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Cleared so later statements on StrSqlT carry no leftover parameters.
            MainForm.StrSqlT.Parameters.Clear()

            ' Lok goes back to 'N' inside the same transaction, and the row lock from the locked
            ' read holds until commit.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()

' Reached by fall-through on success or by jump on error; a non-empty Err.Description tells which.
L1:

            ' StartFlag 2 means the commit is done, so an error while printing only closes file 1
            ' and is reported, with no rollback.
            If StartFlag = 2 And Trim(Err.Description) <> "" Then
                FileClose(1)
                MsgBox(Err.Description)
                Exit Sub
            End If

            ' Yes rolls back and resumes at L2 to retry from the parameter reads, and No rolls
            ' back and leaves; errors before StartFlag 1 skip the rollback.
            If Trim(Err.Description) <> "" Then
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                    Err.Description = ""
                    If StartFlag = 1 Then
                        TRANS.Rollback()
                        ADOMainCon.RollbackTrans()
                    End If
                    Err.Description = ""
                    Resume L2
                Else
                    Err.Description = ""
                    If StartFlag = 1 Then
                        TRANS.Rollback()
                        ADOMainCon.RollbackTrans()
                    End If
                End If
            Else
                TRANS.Commit()
                ADOMainCon.CommitTrans()
                StartFlag = 2

                If BulkUpdate = False Then
                    MsgBox("PaymentNo : " & CurReceiptNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Anand")
                    ' Each label is padded to 12 characters so the colons align ("RefNo" plus 7
                    ' spaces); the file is rewritten on each save before RecPrint, cls and
                    ' CmdAdd_Click reset the form.
                    FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(CurRefNo))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(CurReceiptNo))
                    PrintLine(1, "BillType" & Space(4) & ":" & "J")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearNo))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                    FileClose(1)
                    RecPrint()
                    cls()
                    CmdAdd_Click(CmdAdd, SKClick)
                End If

                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or _
                UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                    DtpTranDate.Focus()
                End If
            End If
        Else
            ' Reached when the confirmation prompt is answered with anything but Yes.
            MsgBox("No Record Save")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Wraps CommandText, which holds one "?" placeholder, and binds CashCounterCode to it as an
    ''' adVarWChar input whose size is at least 1, so an empty code still gets a nonzero size; the
    ''' caller executes the returned command.
    ''' </summary>
    Private Function CashCounterCommand(ByVal CommandText As String, ByVal CashCounterCode As String) As ADODB.Command
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = ADOMainCon
        Cmd.CommandText = CommandText
        Cmd.Parameters.Append(Cmd.CreateParameter("CashCounterCode", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(CashCounterCode)), CashCounterCode))
        Return Cmd
    End Function


End Class
