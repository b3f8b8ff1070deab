' Saves one incentive payment entry as a StaffCommission row inside a SQL Server transaction and a
' parallel ADO transaction, then prints a receipt. SAVE validates the form, reads two account
' codes from paramcontrol, and waits until BControl is not flagged as locked. It then locks
' BControl, takes the next RefNo and the next cash-counter issue number, and inserts the row. On
' any error, control jumps to the handler at L1, which can roll back and restart from L0. The
' BControl Lok flag and the OutStandIssueNo counter are the state that concurrent savers share.
Imports ADODB
Imports System.Data.SqlClient
Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    Friend WithEvents CHKCUSTOMER As System.Windows.Forms.CheckBox
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtBal As System.Windows.Forms.TextBox
    Public WithEvents CmdAdd As System.Windows.Forms.Button

    ''' <summary>
    ''' StrColumn and StrInsert are filled in step by step by SAVE, so the Nth column name must
    ''' always match the Nth value.
    ''' </summary>
    Dim R As Integer, StrColumn As String, StrInsert As String
    Dim TRANS As SqlTransaction
    ''' <summary>
    ''' EntMode 1 means adding a record and 2 means editing one; BulkUpdate skips the confirmation
    ''' prompt and all printing.
    ''' </summary>
    Dim EntMode As Integer
    ''' <summary>
    ''' In edit mode these identify the existing StaffCommission row to be marked, and EReceiptNo is
    ''' reused as the payment number.
    ''' </summary>
    Dim EReceiptNo As Long, EYearNo As String, ERefNo As Double
    Dim BulkUpdate As Boolean

    ''' <summary>
    ''' Builds an ADO text command with a single positional "?" parameter holding the cash counter
    ''' code. The size is at least 1, so an empty code still gets a positive varchar size.
    ''' </summary>
    Private Function CashCounterCommand(ByVal sql As String, ByVal counterCode As String) As ADODB.Command
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = ADOMainCon
        cmd.CommandText = sql
        cmd.CommandType = CommandTypeEnum.adCmdText
        cmd.Parameters.Append(cmd.CreateParameter("CashCounterCode", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(counterCode)), counterCode))
        Return cmd
    End Function

    Private Sub SAVE()
        Dim wbyes As String
        Dim RsCounter As New ADODB.Recordset
        Dim CNT As Integer
        ' Combo texts carry their code after a backtick, so "ABC`105" yields 105; a missing or
        ' non-numeric code gives 0 and is rejected.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Name")
            Exit Sub
        End If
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
        wbyes = ""

        ' Only a Yes answer proceeds; bulk mode forces Yes. In non-bulk mode with EntMode other
        ' than 1 or 2, wbyes stays empty.
        If BulkUpdate = False Then
            If EntMode = 1 Then
                wbyes = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
            End If
            If EntMode = 2 Then
                wbyes = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
            End If
        Else
            wbyes = MsgBoxResult.Yes
        End If
        If wbyes = MsgBoxResult.Yes Then

            ' From here on, any runtime error jumps to L1. CNT records how far the save got: 0
            ' means no transaction is open, 1 means transactions are open, and 2 means they are
            ' committed.
            On Error GoTo L1

            Dim StrBSql As New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' Resume L0 in the error handler restarts here, re-reading the parameters and repeating the whole
' save.
L0:
            Dim StaffLedCode As Double
            Dim RsParam As SqlDataReader
            CNT = 0
            Dim tryTime As Integer
            tryTime = 0
            ' The CREDITCODE ledger becomes the AgainstCusCode when CHKCUSTOMER is checked, so the
            ' save stops if it is not set.
            RsParam = SKDATA("select * from paramcontrol where paramcode='CREDITCODE'", MainCon)
            If RsParam.Read Then
                If Not IsDBNull(RsParam.Item("paramlong")) Then
                    StaffLedCode = RsParam.Item("ParamLong")
                End If
            End If
            If Val(StaffLedCode) = 0 Then
                MsgBox("Please Fill ParamControl Set CREDIT Account Code")
                TxtBal.Focus()
                Exit Sub
            End If
            Dim DISCODE As Double = 0
            RsParam = SKDATA("select * from paramcontrol where paramcode='DISCOUNTCODE'", MainCon)
            If RsParam.Read Then
                If Not IsDBNull(RsParam.Item("paramlong")) Then
                    DISCODE = RsParam.Item("ParamLong")
                End If
            End If
            If Val(DISCODE) = 0 Then
                MsgBox("Please Fill ParamControl Set DISCOUNTCODE Account Code")
                TxtBal.Focus()
                Exit Sub
            End If
' The code polls BControl until a row has Lok other than 'Y', meaning no other save holds it.
' After 1000 failed reads, it asks the user whether to keep waiting.
NextTry:
            Dim bcon As SqlDataReader
            Dim reftext As Double
            Dim Yearnumber As String
            bcon = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
            If bcon.Read Then
                If Not IsDBNull(bcon.Item("RefNo")) Then
                    reftext = bcon.Item("RefNo")
                End If
                Yearnumber = IIf(bcon.Item("YearControl") & "" = "", "", bcon.Item("YearControl"))
                If bcon.IsClosed = False Then bcon.Close()

            Else
                If bcon.IsClosed = False Then bcon.Close()


                tryTime = tryTime + 1

                If tryTime < 1000 Then
                    GoTo NextTry
                Else

                    Dim TryRec As String

                    TryRec = MsgBox("Another Processing Going Do You Want Retry", vbQuestion + vbYesNo, "Lantalor Question?")

                    If TryRec = vbYes Then
                        GoTo NextTry
                    Else
                        MsgBox("Sorry this Record Not Save")
                        Exit Sub
                    End If

                End If

            End If

            ' Both connections get their own transaction so the StaffCommission insert and the
            ' CashCounter update commit or roll back together. CNT = 1 lets the handler know
            ' rollback is needed.
            TRANS = TranCon.BeginTransaction
            ADOMainCon.BeginTrans()
            CNT = 1
            If MainCon.State Then MainCon.Close()
            ' updlock and holdlock keep the BControl row locked until commit, so two saves cannot
            ' take the same RefNo.
            StrBSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock, holdlock)", TranCon, TRANS)
            MainCon.Open()
            StrBSql.ExecuteNonQuery()
            MainForm.RSS = StrBSql.ExecuteReader
            Dim RecIssNo As Long
            Dim RefNo As Double, YearControl As String
            RecIssNo = 1
            RefNo = 0
            YearControl = ""
            ' The new RefNo is the stored value plus one; if the column is null, RefNo stays 0.
            If MainForm.RSS.Read Then
                If Not IsDBNull(MainForm.RSS.Item("RefNo")) Then
                    RefNo = MainForm.RSS.Item("RefNo") + 1
                End If
                YearControl = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))

            End If

            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' For these compcode values, the issue number comes from the selected counter's own
            ' row; otherwise it is the maximum across all counters. A stored 41 gives RecIssNo 42,
            ' and no row or a null value leaves it at 1.
            If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "HEADS" Then
                RsCounter = CashCounterCommand("Select * from CashCounter where cashcountercode=?", Trim(Mid(Me.CboCashCounter.Text, InStr(Trim(Me.CboCashCounter.Text), "`") + 1))).Execute()
            Else
                RsCounter = SKDATAADODB("Select max(OutStandIssueNo) OutStandIssueNo,max(OutStandReceiptNo) OutStandReceiptNo from CashCounter ", ADOMainCon)
            End If

            If RsCounter.BOF = False Then
                If Not RsCounter.Fields.Item("OutStandIssueNo").Value Is System.DBNull.Value Then
                    RecIssNo = RsCounter.Fields.Item("OutStandIssueNo").Value + 1


                End If
            End If
            If Not RsCounter.State Then RsCounter.Close()
            MainForm.StrSqlT = New SqlClient.SqlCommand("select * from StaffCommission where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS

            ' An edit keeps the original payment number, takes a new RefNo, and marks the old row
            ' with de='Y' and the staff, date and time. The insert below then writes the
            ' replacement row.
            If EntMode = 2 Then
                RecIssNo = EReceiptNo
                MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RefNo
                MainForm.StrSqlT.ExecuteNonQuery()

                ' The old row is matched on all of RecIssNo, RefNo, YearControl and the currently
                ' selected date, so changing the date in edit mode matches no row.
                MainForm.StrSqlT.CommandText = "Update StaffCommission set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo) & " and Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
                MainForm.StrSqlT.ExecuteNonQuery()
            Else

                ' A new entry sets Lok='Y' so other savers wait at NextTry until Lok is reset to
                ' 'N' after the insert.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNo
                MainForm.StrSqlT.ExecuteNonQuery()

                ' The counter is advanced to the issue number just used, either for the selected
                ' counter only or for every counter, matching how it was read above.
                If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "HEADS" Then
                    CashCounterCommand("Update Cashcounter set OutStandIssueNo=" & RecIssNo & "  where cashcountercode=?", Trim(Mid(Me.CboCashCounter.Text, InStr(Trim(Me.CboCashCounter.Text), "`") + 1))).Execute()
                Else
                    ADOMainCon.Execute("Update Cashcounter set OutStandIssueNo=" & RecIssNo)
                End If


            End If
            StrColumn = "CusCode,"
            StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "AgainstCusCode,"
            ' When checked, the entry is posted against the CREDITCODE ledger; otherwise it is
            ' posted against the party itself.
            If CHKCUSTOMER.Checked = True Then
                StrInsert = StrInsert & StaffLedCode & ","
            Else
                StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            End If

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            ' BillDate is only written when the date picker's checkbox is ticked; RDate and
            ' DueDate are always the transaction date.
            If DtpTranDate.Checked = True Then
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            End If
            StrColumn = StrColumn & "DueDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "BillNo,"
            StrInsert = StrInsert & "@BillNo,"
            ' Counter "C1", RecIssNo 42, YearControl "Y1" and branch 3 give the bill number
            ' "CPC142-Y13".
            MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", "CP" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecIssNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
            StrColumn = StrColumn & "BType,"
            StrInsert = StrInsert & "'CPAY',"
            StrColumn = StrColumn & "Amount,"
            ' Amount is written with two decimals, so 1250.5 becomes 1250.50.
            StrInsert = StrInsert & Format(Val(TxtAmount.Text), "0.00") & ","
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & RefNo & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & Val(RecIssNo) & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YearControl & "',"
            StrColumn = StrColumn & "Details,"
            StrInsert = StrInsert & "@Details,"
            MainForm.StrSqlT.Parameters.AddWithValue("@Details", Trim(TxtDetails.Text))
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "@Remarks,"
            MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))

            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"
            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "@CashCounterCode,"
            MainForm.StrSqlT.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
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

            StrColumn = StrColumn & "RecIss"
            StrInsert = StrInsert & "'R'"

            ' The named parameters were added to StrSqlT above, so they are sent with this insert.
            MainForm.StrSqlT.CommandText = "insert into StaffCommission(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Clearing the flag lets waiting saves pass NextTry; the lock itself only ends at
            ' commit or rollback.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
' L1 is reached both after an error and by normal fall-through; an empty Err.Description means no
' error occurred.
L1:
            ' An error with CNT = 2 came from the printing after commit. The data is already
            ' saved, so the code only closes the print file and reports the error.
            If CNT = 2 And Trim(Err.Description) <> "" Then
                FileClose(1)
                MsgBox(Err.Description)
                Exit Sub
            End If
            If Trim(Err.Description) <> "" Then
                ' Answering Yes rolls back any open transactions and retries from L0 with a fresh
                ' RefNo and issue number; answering No only rolls back.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                    Err.Description = "" : If CNT = 1 Then TRANS.Rollback() : ADOMainCon.RollbackTrans()
                    Err.Description = ""
                    Resume L0
                Else
                    Err.Description = ""
                    If CNT = 1 Then TRANS.Rollback() : ADOMainCon.RollbackTrans()
                End If
            Else
                ' Both transactions are committed only when the whole sequence ran without error.
                TRANS.Commit()
                ADOMainCon.CommitTrans()
                CNT = 2
                If BulkUpdate = False Then
                    MsgBox("PaymentNo : " & RecIssNo, MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "S.Solsatro")
                    ' The code writes key:value lines to SupSalPrint.txt before RecPrint is
                    ' called, then clears the form and starts a new entry through the Add button
                    ' handler.
                    FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RecIssNo))
                    PrintLine(1, "BillType" & Space(4) & ":" & "J")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearControl))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                    FileClose(1)
                    RecPrint()
                    cls()
                    CmdAdd_Click(CmdAdd, SKClick)
                End If
                ' For these compcode values, focus returns to the date picker after the save,
                ' including in bulk mode.
                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                    DtpTranDate.Focus()
                End If
            End If
        Else
            MsgBox("No Record Save")
        End If
    End Sub

End Class
