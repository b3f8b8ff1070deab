' Saves one payment entry. SAVE checks the party, date, project and amount, then asks the user to
' confirm. It waits until BControl is not flagged Lok='Y', opens a SqlTransaction on TranCon and
' an ADO transaction on ADOMainCon, takes the next RefNo and issue number, and inserts one CPAY
' row into FineTrans. An error before the commit leads to L1, where both transactions are rolled
' back and the user can retry from L0. On success both transactions commit, a small text file with
' the new numbers is written, and RecPrint is called.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing

Partial Public Class FrmAdd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrColumn and StrInsert are built up in step, so the nth column name always matches the nth
    ''' value in the FineTrans insert.
    ''' </summary>
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' TRANS is the SQL transaction on TranCon; it is committed or rolled back together with
    ''' ADOMainCon's transaction.
    ''' </summary>
    Dim TRANS As SqlTransaction
    ''' <summary>
    ''' These identify the existing FineTrans row when EntMode is 2; SAVE reads them but never
    ''' assigns them.
    ''' </summary>
    Dim EReceiptNo As Long, EYearNo As String, ERefNo As Double

    ''' <summary>
    ''' Returns an ADO command on ADOMainCon with one positional ? bound to the counter code.
    ''' Math.Max keeps the declared size positive, so "AB" gives size 2 and an empty code gives size
    ''' 1.
    ''' </summary>
    Private Function CashCounterCommand(ByVal Sql As String, ByVal CashCounterCode As String) As ADODB.Command
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = conset.ADOMainCon
        Cmd.CommandText = Sql
        Cmd.Parameters.Append(Cmd.CreateParameter("CashCounterCode", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(CashCounterCode)), CashCounterCode))
        Return Cmd
    End Function

    Private Sub SAVE()
        Dim CRACCODE As Double
        Dim RSCA As New ADODB.Recordset
        Dim TempDone As Integer
        Dim NewRecIssNo As Long
        Dim NewRefNo As Double
        Dim NewYearNo As String
        Dim RSData As SqlDataReader
        Dim DISCODE As Double
        Dim YesOrNo As String
        Dim NewCommand As SqlCommand
        Dim AnotherTrans As String
        Dim TempCount As Integer
        ' The combo text holds "name`code", and Val of the text after the backtick is the party
        ' code, e.g. "Party`105" gives 105. With no backtick, InStr returns 0 and Mid takes the
        ' whole text, which usually gives 0 and is rejected.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Name")
            Exit Sub
        End If

        If (DtpTranDate.Value > MainForm.DtpServerDate.Value) Then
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
        YesOrNo = ""
        ' YesOrNo stays "" when EntMode is neither 1 nor 2, so the vbYes test fails and "No Record
        ' Save" is shown.
        If EntMode = 1 Then
            YesOrNo = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        If EntMode = 2 Then
            YesOrNo = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If

        If YesOrNo = vbYes Then
            ' Any runtime error before the commit jumps to L1. The normal path also reaches L1, and an
            ' empty Err.Description tells the two apart.
            On Error GoTo L1
            ' This command is replaced before it is ever executed.
            NewCommand = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
' L1 resumes here on retry, so the parameter codes, the BControl wait and the numbering are all
' redone on each attempt.
L0:
            TempDone = 0
            TempCount = 0
            ' The CREDITCODE ParamLong is used as the against-account when CHKCUSTOMER is checked.
            ' A missing row or a null leaves 0 and stops the save.
            RSData = conset.SKDATA("select * from paramcontrol where paramcode='CREDITCODE'", conset.MainCon)
            If RSData.Read Then
                If RSData("paramlong") IsNot DBNull.Value Then CRACCODE = RSData("ParamLong")
            End If
            If Val(CRACCODE) = 0 Then
                MsgBox("Please Fill ParamControl Set CREDIT Account Code")
                TxtBal.Focus()
                Exit Sub
            End If
            ' DISCOUNTCODE must be non-zero to continue, although this method never writes it into
            ' the row.
            DISCODE = 0
            RSData = conset.SKDATA("select * from paramcontrol where paramcode='DISCOUNTCODE'", conset.MainCon)
            If RSData.Read Then
                If RSData("paramlong") IsNot DBNull.Value Then DISCODE = RSData("ParamLong")
            End If
            If Val(DISCODE) = 0 Then
                MsgBox("Please Fill ParamControl Set DISCOUNTCODE Account Code")
                TxtBal.Focus()
                Exit Sub
            End If
            ' Polls until a BControl row has Lok other than 'Y'. TempDone is never reset, so once
            ' it reaches 1000 the retry question is asked after every later empty read. The RefNo
            ' and YearControl read here are overwritten once the row is locked.
            Do
                RSData = conset.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", conset.TranCon)
                If RSData.Read Then
                    If RSData("RefNo") IsNot DBNull.Value Then NewRefNo = RSData("RefNo")
                    NewYearNo = IIf(RSData("YearControl") & "" = "", "", RSData("YearControl"))
                    If RSData.IsClosed = False Then RSData.Close()
                    Exit Do
                End If
                If RSData.IsClosed = False Then RSData.Close()
                TempDone = TempDone + 1
                If TempDone >= 1000 Then
                    AnotherTrans = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                    If AnotherTrans = vbYes Then
                    Else
                        MsgBox("Sorry this Record Not Save")
                        Exit Sub
                    End If
                End If
            Loop
            ' Both transactions start here. TempCount=1 tells L1 that there is something to roll
            ' back; errors before this point leave it at 0.
            TRANS = conset.TranCon.BeginTransaction
            conset.ADOMainCon.BeginTrans()
            TempCount = 1
            If conset.MainCon.State <> ConnectionState.Closed Then conset.MainCon.Close()
            ' updlock, holdlock keep the BControl row locked until TRANS ends, so concurrent saves
            ' queue behind it. The select runs twice, and only the reader's result is used: a
            ' stored RefNo of 41 becomes 42, and a null leaves 0.
            NewCommand = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl with (updlock, holdlock)", conset.TranCon, TRANS)
            conset.MainCon.Open()
            NewCommand.ExecuteNonQuery()
            MainForm.RSS = NewCommand.ExecuteReader()
            NewRecIssNo = 1
            NewRefNo = 0
            NewYearNo = ""
            If MainForm.RSS.Read Then
                If MainForm.RSS("RefNo") IsNot DBNull.Value Then NewRefNo = MainForm.RSS("RefNo") + 1
                NewYearNo = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' For these three company codes the issue number comes from the selected counter's
            ' row; for any other code it is the highest OutStandIssueNo across all counters.
            ' Either way the next number is that value plus 1, e.g. 17 becomes 18, or 1 when there
            ' is no row or the value is null.
            If UCase(Trim(conset.compcode)) = "GIRIS" Or UCase(Trim(conset.compcode)) = "YERCD" Or UCase(Trim(conset.compcode)) = "HEADS" Then
                RSCA = CashCounterCommand("Select * from CashCounter where cashcountercode=?", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))).Execute()
            Else
                RSCA = resChanger.SKDATAADODB("Select max(OutStandIssueNo) OutStandIssueNo,max(OutStandReceiptNo) OutStandReceiptNo from CashCounter ", conset.ADOMainCon)
            End If
            If RSCA.BOF = False Then
                If RSCA.Fields("OutStandIssueNo").Value Is DBNull.Value = False Then NewRecIssNo = RSCA.Fields("OutStandIssueNo").Value + 1
            End If
            If Not RSCA.State Then RSCA.Close()
            ' StrSqlT runs inside TRANS on TranCon. Its first text is only a placeholder, and the
            ' parameters added below stay on the command for the insert.
            MainForm.StrSqlT = New SqlCommand("select * from FineTrans where 1=2", conset.TranCon)
            MainForm.StrSqlT.Transaction = TRANS

            ' An edit keeps the original receipt number, stores the new RefNo without setting Lok,
            ' and marks the old FineTrans row (matched on receipt, ref, year and date) with
            ' de='Y', the user code and a timestamp. The insert below still runs, so an edit
            ' leaves the marked old row plus a new row.
            If EntMode = 2 Then
                NewRecIssNo = EReceiptNo
                MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & NewRefNo
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update FineTrans set Transfered='',de='Y',DESTAFF=" & Val(conset.UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo) & " and Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
                MainForm.StrSqlT.ExecuteNonQuery()
            Else
                ' An add sets Lok='Y' so other savers wait, then stores the new issue number on
                ' the selected counter, or on every CashCounter row for the other company codes.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & NewRefNo
                MainForm.StrSqlT.ExecuteNonQuery()
                If UCase(Trim(conset.compcode)) = "GIRIS" Or UCase(Trim(conset.compcode)) = "YERCD" Or UCase(Trim(conset.compcode)) = "HEADS" Then
                    CashCounterCommand("Update Cashcounter set OutStandIssueNo=" & NewRecIssNo & "  where cashcountercode=?", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))).Execute()
                Else
                    conset.ADOMainCon.Execute("Update Cashcounter set OutStandIssueNo=" & NewRecIssNo)
                End If
            End If
            StrColumn = "CusCode,"
            StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "AgainstCusCode,"
            ' Checked means the entry is booked against the CREDITCODE account; otherwise the
            ' party is booked against itself.
            If CHKCUSTOMER.Checked = True Then
                StrInsert = StrInsert & CRACCODE & ","
            Else
                StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            End If
            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            ' BillDate is added only when the date picker's checkbox is on; RDate and DueDate
            ' always take the transaction date.
            If DtpTranDate.Checked = True Then
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            End If
            StrColumn = StrColumn & "DueDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillNo,"
            StrInsert = StrInsert & "@BillNo,"
            ' BillNo is "CP", then the counter code, the issue number, "-", the year and the
            ' branch code, e.g. counter C1, issue 18, year Y, branch 3 gives "CPC118-Y3".
            MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", "CP" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(NewRecIssNo) & "-" & NewYearNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
            StrColumn = StrColumn & "BType,"
            StrInsert = StrInsert & "'CPAY',"
            StrColumn = StrColumn & "Amount,"
            ' The amount always carries two decimals, e.g. 1234.5 is written as 1234.50.
            StrInsert = StrInsert & Format(Val(TxtAmount.Text), "0.00") & ","
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & NewRefNo & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & Val(NewRecIssNo) & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & NewYearNo & "',"
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "@Remarks,"
            MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & conset.Node_Id & "',"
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
            ' The time comes from the client clock and is not zero-padded, e.g. 9:5:7.
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "RecPay,"
            StrInsert = StrInsert & "'M',"
            StrColumn = StrColumn & "Flag,"
            StrInsert = StrInsert & "'EX',"
            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'ADD TRANS',"

            ' RecIss is appended last with no trailing comma, which closes both lists.
            StrColumn = StrColumn & "RecIss"
            StrInsert = StrInsert & "'R'"
            MainForm.StrSqlT.CommandText = "insert into FineTrans(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Lok is cleared inside the same transaction, so other savers see it clear only after
            ' the commit; a rollback also undoes the earlier 'Y'.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
' L1 is reached both by falling through and by an error. Yes rolls back any open transactions and
' resumes at L0 to redo the whole save. No rolls back and continues to the form reset, so the
' entry is discarded.
L1:
            If Trim(Err.Description) <> "" Then
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""
                    If TempCount = 1 Then
                        TRANS.Rollback()
                        conset.ADOMainCon.RollbackTrans()
                    End If
                    Err.Description = ""
                    Resume L0
                Else
                    Err.Description = ""
                    If TempCount = 1 Then
                        TRANS.Rollback()
                        conset.ADOMainCon.RollbackTrans()
                    End If
                End If
            Else
                ' The SQL transaction commits first, then the ADO one; they are separate, so each
                ' commits on its own.
                TRANS.Commit()
                conset.ADOMainCon.CommitTrans()
                ' From here on the record is already committed, so errors go to L2 and are only
                ' reported.
                On Error GoTo L2
                MsgBox("PaymentNo : " & NewRecIssNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                ' SupSalPrint.txt in SKCurDir is overwritten with the new record's keys just
                ' before RecPrint is called. BillType is always written as "J".
                FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(NewRefNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(NewRecIssNo))
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(NewYearNo))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                Call RecPrint()
L2:
                If Trim(Err.Description) <> "" Then
                    ' FileClose(1) here also covers a failure after the file was opened, including
                    ' one inside RecPrint.
                    FileClose(1)
                    MsgBox(Err.Description)
                    Err.Clear()
                End If
                On Error GoTo 0
            End If
            ' The form is cleared and reset for a new entry after success and after a declined
            ' retry.
            Call cls()
            CmdAdd_Click(CmdAdd, conset.SKClick)
            ' Only for these company codes does focus go back to the date picker.
            If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "ANNA0" Or
            UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "HOANN" Or
            UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or
            UCase(Trim(conset.compcode)) = "SRRD2" Or UCase(Trim(conset.compcode)) = "SRR50" Or
            UCase(Trim(conset.compcode)) = "SRRA2" Or UCase(Trim(conset.compcode)) = "SRR76" Or
            UCase(Trim(conset.compcode)) = "SRR55" Or UCase(Trim(conset.compcode)) = "SRR74" Or UCase(Trim(conset.compcode)) = "SRR54" Or UCase(Trim(conset.compcode)) = "KPAYR" Then
                DtpTranDate.Focus()
            End If
        Else
            MsgBox("No Record Save")
        End If
    End Sub
End Class
