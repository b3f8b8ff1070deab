Imports System.Data.SqlClient


Partial Public Class FrmDriverPayment
    ''' <summary>
    ''' StrColumn and StrInsert are rebuilt from scratch for each insert. Each step adds a column
    ''' name with a trailing comma to StrColumn and the matching literal with a trailing comma to
    ''' StrInsert. The last pair (RecIss or LineOrder) has no comma, so the two lists only stay the
    ''' same length when every column added is paired with exactly one value.
    ''' </summary>
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' TRANS is begun on TranCon in SAVE and attached to MainForm.StrSqlT, so every update and
    ''' insert sent through that command commits or rolls back as one unit in the ErrPart block.
    ''' </summary>
    Dim TRANS As SqlTransaction
    ''' <summary>
    ''' SAVE first checks the form, then reserves a reference number and a payment number while
    ''' BControl is locked. It writes rows for each list item, the petty cash line, the discount and
    ''' each grid row with a non-zero amount, then commits and writes Print.txt. Any runtime error
    ''' after confirmation jumps to ErrPart, which rolls back and can restart from Entry1.
    ''' </summary>
    Private Sub SAVE()
        Dim i As Integer, Str As String
        Dim SqlCmd As SqlCommand, Str1 As String
        Dim RsResult As SqlDataReader
        Dim RefNo As Double, BillNo As Long
        Dim OYearControl As String


        ' Transaction dates later than the server date held on MainForm are refused before
        ' anything is read or written.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ", MsgBoxStyle.OkOnly)
            DtpTranDate.Focus()
            Exit Sub
        End If

        ' Each grid row with a non-zero amount in column 6 must carry, in column 9, the same
        ' project code as the one after the backtick in cboProject. For "Site A`12" InStr finds
        ' the backtick at 7, Mid starts at 8 and Val gives 12, so a row holding 14 stops the save.
        For i = 1 To Msf.Rows.Count - 1
            If Val(Msf.Item(i, 6)) <> 0 Then
                If Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) <> Val(Msf.Item(i, 9)) Then
                    ' The row's own project is looked up only to name it in the message; if no
                    ' Project row matches, a plain message is shown instead. Either way the save
                    ' ends at the first mismatch.
                    RsResult = SKDATA("Select * from Project where ProjectCode=" & Val(Msf.Item(i, 9)), MainCon)
                    If RsResult.Read Then
                        MsgBox("Project Name Mismatch " & Trim(Mid(cboProject.Text, 1, InStr(Trim(cboProject.Text), "`") - 1)) & " - " & Trim(RsResult("ProjectName") & ""))
                    Else
                        MsgBox("Project Name Mismatch")
                    End If
                    Exit Sub
                End If
            End If
        Next

        ' Finds the first row with a non-zero amount. If the loop runs to its end, i finishes at
        ' Rows.Count, which is past the last index, so the next check ends the save silently when
        ' no row has an amount.
        For i = 1 To Msf.Rows.Count - 1
            If Val(Msf.Item(i, 6)) <> 0 Then Exit For
        Next
        If i > Msf.Rows.Count - 1 Then Exit Sub
        ' The total is the paid amount plus the discount, e.g. 900 and 100 give 1000.
        TxtTotal.Text = Val(TxtAmount.Text) + Val(TxtDiscount.Text)
        Str = ""
        ' Only EntMode 1 (add) or 2 (edit) asks for confirmation. Any other mode leaves Str empty,
        ' which does not equal vbYes, so control goes to the "No Record Save" branch.
        If EntMode = 1 Then Str = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        If EntMode = 2 Then Str = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        If Str = vbYes Then
            ' From here any runtime error jumps to ErrPart, where the user chooses between
            ' retrying from Entry1 and giving up with a rollback.
            On Error GoTo ErrPart
            SqlCmd = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' Resume target after a failed attempt. The flag and counter below are reset so a retry starts
' with no open transaction and a fresh wait budget.
Entry1:
            Dim LstAddedit As ListView
            Dim TransFlag As Integer
            Dim PettyFcode As Double, DiscountCode As Double
            LstAddedit = LstAdd
            TransFlag = 0
            I = 0

            ' The DRIVERBATACODE parameter supplies the account code used for the petty cash line
            ' and for grid rows whose column 8 is zero. A missing, null or zero value stops the
            ' save before any transaction exists.
            RsResult = SKDATA("select * from paramcontrol where paramcode='DRIVERBATACODE'", MainCon)
            If RsResult.Read Then
                If RsResult("paramlong") IsNot DBNull.Value Then
                    PettyFcode = RsResult("ParamLong")
                End If
            End If
            If Val(PettyFcode) = 0 Then
                MsgBox("Please Fill ParamControl Set DRIVERBATACODE Account Code")
                TxtBal.Focus()
                Exit Sub
            End If

            DiscountCode = 0
            ' DISCOUNTCODE must be non-zero even when no discount is entered, because this check
            ' always runs; its value becomes CusCode of the discount row.
            RsResult = SKDATA("select * from paramcontrol where paramcode='DISCOUNTCODE'", MainCon)
            If RsResult.Read Then
                If RsResult("paramlong") IsNot DBNull.Value Then
                    DiscountCode = RsResult("ParamLong")
                End If
            End If
            If Val(DiscountCode) = 0 Then
                MsgBox("Please Fill ParamControl Set DISCOUNTCODE Account Code")
                TxtBal.Focus()
                Exit Sub
            End If


            'Trance Connection Resvation No

EntB:
            ' Polls BControl for a row not marked Lok='Y'. In add mode a save sets Lok to 'Y'
            ' inside its transaction and clears it to 'N' at the end, so an empty result means
            ' another save is holding it.
            RsResult = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
            If RsResult.Read Then
                If RsResult("RefNo") IsNot DBNull.Value Then RefNo = RsResult("RefNo")
                OYearControl = IIf(RsResult("YearControl") & "" = "", "", (RsResult("YearControl")))
                If Not RsResult.IsClosed Then RsResult.Close()
            Else
                If Not RsResult.IsClosed Then RsResult.Close()
                ' Up to 1000 reads in all are tried without asking: the first plus 999 retries
                ' while i stays below 1000. After that, each Yes allows one more read, because i
                ' is already 1000 or more and the next failure asks again.
                i = i + 1
                If i < 1000 Then GoTo EntB
                Str1 = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                If Str1 = vbYes Then
                    GoTo EntB
                Else
                    MsgBox("Sorry this Record Not Save")
                    Exit Sub
                End If
            End If


            ' The transaction starts only after BControl is seen free; TransFlag = 1 tells ErrPart
            ' there is something to roll back.
            TRANS = TranCon.BeginTransaction
            TransFlag = 1
            If MainCon.State <> ConnectionState.Closed Then MainCon.Close()
            ' UPDLOCK with HOLDLOCK keeps the BControl row locked until the transaction commits or
            ' rolls back, so two saves running at once cannot read the same RefNo. The reference
            ' number is the stored value plus one, or 0 when RefNo is null; BillNo starts at 1.
            SqlCmd = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock, holdlock)", TranCon, TRANS)
            If SqlCmd.Connection.State = ConnectionState.Closed Then SqlCmd.Connection.Open()
            SqlCmd.ExecuteNonQuery()
            MainForm.RSS = SqlCmd.ExecuteReader
            BillNo = 1
            RefNo = 0
            OYearControl = ""
            If MainForm.RSS.Read Then
                If MainForm.RSS("RefNo") IsNot DBNull.Value Then RefNo = (MainForm.RSS("RefNo") + 1)
                OYearControl = IIf(MainForm.RSS("YearControl") & "" = "", "", (MainForm.RSS("YearControl")))
            End If
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()


            ' MainCon is closed first because Open on an already open SqlConnection throws. The
            ' cash counter is read outside the transaction.
            If MainCon.State <> ConnectionState.Closed Then MainCon.Close()
            ' The counter code is the text after the backtick in CboCashCounter, with quotes
            ' doubled. The next payment number is OutStandIssueNo plus one, e.g. 56 gives 57, and
            ' stays 1 if the counter has no number yet.
            SqlCmd = New SqlCommand("Select * from CashCounter  where cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'", MainCon)
            SqlCmd.Connection.Open()
            SqlCmd.ExecuteNonQuery()
            MainForm.RSS = SqlCmd.ExecuteReader
            If MainForm.RSS.Read Then If MainForm.RSS("OutStandIssueNo") IsNot DBNull.Value Then BillNo = MainForm.RSS("OutStandIssueNo") + 1
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()


            ' All writes below go through this one command bound to TRANS; its starting select
            ' text is replaced before each execute.
            MainForm.StrSqlT = New SqlCommand("select * from Collection", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' In edit mode the payment keeps its original number EReceiptNo. The earlier
            ' Collection and OutStanding rows are marked de='Y' rather than deleted, matched on
            ' bill number, ERefNo, EYearNo and an Rdate equal to the date now on the form. The new
            ' rows are then written with the fresh RefNo.
            If EntMode = 2 Then

                BillNo = EReceiptNo
                MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RefNo
                MainForm.StrSqlT.ExecuteNonQuery()

                ' The time is built from unpadded parts, so 9:05:07 is written as '9:5:7'.
                MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & " where BillNo=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo) & " and Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & " where RecIssNo=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo) & " and Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
                MainForm.StrSqlT.ExecuteNonQuery()
            Else
                ' In add mode Lok='Y' and the new RefNo are written, and the counter's
                ' OutStandIssueNo is set to the new BillNo in the main database. Both go through
                ' the same transaction, so a rollback undoes the reservation, the lock flag and
                ' the counter together.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNo
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update " & MAINDB & ".Dbo.Cashcounter set OutStandIssueNo=" & BillNo & "  where cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If

            'Collectio Insert
            For I = 0 To LstAddedit.Items.Count - 1
                ' One Collection row is written per entry in LstAdd. Subitem 1 gives CusCode, 2
                ' the amount, 3 the flag and 6 the remarks; 7 and 8 give the cheque number and
                ' date, which are added only when not blank.
                StrColumn = "CusCode,"
                StrInsert = Val(Trim(LstAddedit.Items.Item(i).SubItems(1).Text))
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                ' BillDate is written only when the date picker's checkbox is ticked; otherwise
                ' the column is left out of the insert.
                If DtpTranDate.Checked = True Then
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "BillNo,"
                ' The payment number text is 'CP', then the counter code, BillNo, a dash, the year
                ' control and the branch code from CboBranch. With counter C1, BillNo 57, year
                ' control Y5 and branch 3 it reads CPC157-Y53.
                StrInsert = StrInsert & "'CP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(BillNo) & "-" & OYearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Amount,"
                ' Amounts are written with two decimals, so "1250.5" becomes 1250.50 and
                ' non-numeric text becomes 0.00.
                StrInsert = StrInsert & Format(Val((LstAddedit.Items.Item(i).SubItems(2).Text)), "0.00") & ","
                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'" & Replace(Trim(LstAddedit.Items.Item(i).SubItems(3).Text), "'", "''") & "',"
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & RefNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & BillNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & OYearControl & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(LstAddedit.Items.Item(i).SubItems(6).Text), "'", "''") & "',"
                If Trim(LstAddedit.Items.Item(i).SubItems(7).Text) <> "" Then
                    StrColumn = StrColumn & "ChqNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(LstAddedit.Items.Item(i).SubItems(7).Text), "'", "''") & "',"
                End If
                If Trim(LstAddedit.Items.Item(i).SubItems(8).Text) <> "" Then
                    StrColumn = StrColumn & "ChqDate,"
                    StrInsert = StrInsert & "'" & Replace(Trim(LstAddedit.Items.Item(i).SubItems(8).Text), "'", "''") & "',"
                End If
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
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
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'DriverBataPayment',"
                ' CashCounterReport is written, as 'N', only when the collection type is
                ' PETTYCASH.
                If Trim(CboColl.Text) = "PETTYCASH" Then
                    StrColumn = StrColumn & "CashCounterReport,"
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "9,"
                StrColumn = StrColumn & "RecIss"
                StrInsert = StrInsert & "'R'"

                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            Next

            ' For PETTYCASH one more row goes into CollTran, not Collection, under the
            ' DRIVERBATACODE account. It has TxtAmount as Amount, the discount in its own Discount
            ' column, flag 'CR', RecIss 'I' and LineOrder 3. The cheque date is written whenever a
            ' cheque number is present.
            If Trim(CboColl.Text) = "PETTYCASH" Then
                StrColumn = "CusCode,"
                StrInsert = PettyFcode
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                If DtpTranDate.Checked = True Then
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'CP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(BillNo) & "-" & OYearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & Format(Val((TxtAmount.Text)), "0.00") & ","
                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'CR',"
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & RefNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & BillNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & OYearControl & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                If Trim(TxtChqNo.Text) <> "" Then
                    StrColumn = StrColumn & "ChqNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                End If
                If Trim(TxtChqNo.Text) <> "" Then
                    StrColumn = StrColumn & "ChqDate,"
                    StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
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
                StrColumn = StrColumn & "Discount,"
                StrInsert = StrInsert & Format(Val((TxtDiscount.Text)), "0.00") & ","
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "9,"
                StrColumn = StrColumn & "AdjFlag,"
                StrInsert = StrInsert & "'Y',"
                StrColumn = StrColumn & "PettyCash,"
                StrInsert = StrInsert & "'Y',"
                StrColumn = StrColumn & "BillType,"
                StrInsert = StrInsert & "'PA',"
                StrColumn = StrColumn & "RecIss,"
                StrInsert = StrInsert & "'I',"
                StrColumn = StrColumn & "LineOrder"
                StrInsert = StrInsert & "3"

                MainForm.StrSqlT.CommandText = "insert into CollTran(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            'Discount
            If Val(TxtDiscount.Text) <> 0 Then
                ' A non-zero discount adds one Collection row under the DISCOUNTCODE account, with
                ' the discount as Amount, flag 'LS' and RecIss 'R'. It shares the payment number
                ' and RefNo of the other rows.
                StrColumn = "CusCode,"
                StrInsert = DiscountCode
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                If DtpTranDate.Checked = True Then
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'CP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(BillNo) & "-" & OYearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & Format(Val((TxtDiscount.Text)), "0.00") & ","
                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'LS',"
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & RefNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & BillNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & OYearControl & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                If Trim(TxtChqNo.Text) <> "" Then
                    StrColumn = StrColumn & "ChqNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                End If
                If Trim(TxtChqNo.Text) <> "" Then
                    StrColumn = StrColumn & "ChqDate,"
                    StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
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
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'DriverBataPayment',"
                If Trim(CboColl.Text) = "PETTYCASH" Then
                    StrColumn = StrColumn & "CashCounterReport,"
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "9,"
                StrColumn = StrColumn & "RecIss"
                StrInsert = StrInsert & "'R'"

                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If


            ' The list is no longer needed; from here the rows come from the Msf grid.
            LstAddedit = Nothing 'Againset Bills Insert 
            Dim NetAmt As Double
            NetAmt = Val(TxtTotal.Text)
            ' Each grid row with a non-zero amount in column 6 produces two rows. The first is an
            ' OutStanding row against the bill, using column 7 as bill number, column 0 as bill
            ' date and column 8 as against-customer; the second is a matching Collection row.
            For i = 1 To Msf.Rows.Count - 1
                If Val(Msf.Item(i, 6)) <> 0 Then
                    StrColumn = "CusCode,"
                    StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "AgainstCusCode,"
                    StrInsert = StrInsert & Val(Msf.Item(i, 8)) & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Msf.Item(i, 0)), "'", "''") & "',"
                    StrColumn = StrColumn & "DueDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Msf.Item(i, 7)), "'", "''") & "',"
                    StrColumn = StrColumn & "Amount,"
                    ' Amounts are stored without sign and the sign moves to RecIss: +250 is
                    ' written as 250.00 with 'I', and -250 as 250.00 with 'R'.
                    If Val(Msf.Item(i, 6)) > 0 Then
                        StrInsert = StrInsert & Format(Val(Trim(Msf.Item(i, 6))), "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format(Val(Trim(Msf.Item(i, 6))) * -1, "0.00") & ","
                    End If


                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & RefNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & Val(BillNo) & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & OYearControl & "',"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn & "ChqNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                    End If
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn & "ChqDate,"
                        StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "9,"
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
                    StrInsert = StrInsert & "'P',"
                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'DRI',"
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'DriverBataPayment',"
                    StrColumn = StrColumn & "RecIss"
                    If Val(Msf.Item(i, 6)) > 0 Then
                        StrInsert = StrInsert & "'I'"
                    Else
                        StrInsert = StrInsert & "'R'"
                    End If



                    MainForm.StrSqlT.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    '''Against Bill Entry

                    StrColumn = "CusCode,"
                    ' A zero or blank column 8 falls back to the DRIVERBATACODE account, so the
                    ' Collection row never gets a zero CusCode.
                    If Val(Msf.Item(i, 8)) = 0 Then
                        StrInsert = PettyFcode
                    Else
                        StrInsert = Val(Msf.Item(i, 8))
                    End If
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    If DtpTranDate.Checked = True Then
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "BillNo,"
                    ' This row's number uses the prefix 'CR' instead of 'CP', with the same
                    ' counter, BillNo, year control and branch parts.
                    StrInsert = StrInsert & "'CR" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(BillNo) & "-" & OYearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Amount,"
                    If Val(Msf.Item(i, 6)) > 0 Then
                        StrInsert = StrInsert & Format(Val(Msf.Item(i, 6)), "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format(Val(Msf.Item(i, 6)) * -1, "0.00") & ","
                    End If
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'CR',"
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & RefNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & BillNo & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & OYearControl & "',"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn & "ChqNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                    End If
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn & "ChqDate,"
                        StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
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
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "9,"
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'DriverBataPayment',"
                    StrColumn = StrColumn & "RecIss"
                    If Val(Msf.Item(i, 6)) > 0 Then
                        StrInsert = StrInsert & "'I'"
                    Else
                        StrInsert = StrInsert & "'R'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                End If
            Next
            ' Lok is set back to 'N' as the last write inside the transaction, in edit mode as
            ' well. On rollback this write is undone along with the rest.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"


            MainForm.StrSqlT.ExecuteNonQuery()
' Normal completion falls through into this label with an empty Err.Description and commits. An
' error arrives here with a description and is offered for retry.
ErrPart:
            If Trim(Err.Description) <> "" Then
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                    Err.Description = ""
                    ' Rollback runs only when a transaction was begun; errors raised while reading
                    ' parameters happen before BeginTransaction. Resume Entry1 then repeats the
                    ' whole sequence, including a new RefNo read.
                    If TransFlag = 1 Then TRANS.Rollback()
                    Err.Description = ""
                    Resume Entry1
                Else
                    Err.Description = ""
                    ' Declining leaves the work rolled back and goes on to the form reset below
                    ' without a further message.
                    If TransFlag = 1 Then TRANS.Rollback()
                End If
            Else
                TRANS.Commit()
                ' After the commit, errors in the message and file steps are skipped line by line
                ' so they do not stop the method. Err.Number is checked afterwards to decide
                ' whether to print.
                On Error Resume Next
                MsgBox("PaymentNo : " & BillNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Doe")
                FileOpen(1, SKCurDir & "\" & "Print.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                ' Each label is padded to 12 characters so the colons line up: "RefNo" plus 7
                ' spaces, "RecIssNo" plus 4, and "YearControl" plus 1.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(BillNo))
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(OYearControl))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                ' RecPrint runs only if the whole file block raised no error; otherwise the error
                ' text is shown and printing is skipped.
                If Err.Number = 0 Then RecPrint() Else MsgBox(Err.Description)


            End If
            ' Reached both after a commit and after a declined retry.
            cls()
            CmdAdd_Click(CmdAdd, SKClick)
        Else
            ' Answering No to the confirmation writes nothing.
            MsgBox("No Record Save")
            TxtRemarks.Focus()
            Exit Sub
        End If
    End Sub

End Class
