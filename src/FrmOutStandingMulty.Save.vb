Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Built up in parallel for each INSERT: StrColumn holds the column list and StrInsert the
    ''' matching value list. Every column name appended must be paired with exactly one value in the
    ''' same position, or the statement fails. Both are reset at the start of each row the save
    ''' writes.
    ''' </summary>
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' SqlClient transaction on TranCon that wraps every Collection, CollTran, OutStanding and
    ''' BControl statement in SAVE. It is committed or rolled back at the L1 label, alongside the
    ''' ADO transaction on ADOMainCon.
    ''' </summary>
    Dim TRANS As SqlTransaction
    ''' <summary>
    ''' Identify the record being edited; they are read only when EntMode is 2. EReceiptNo is reused
    ''' as the receipt or issue number, and all three select the old Collection and OutStanding rows
    ''' to be marked.
    ''' </summary>
    Dim EReceiptNo As Long, EYearNo As String, ERefNo As Double

    ''' <summary>
    ''' Saves one advance payment or receipt. It validates the form, asks for confirmation and waits
    ''' until BControl is unlocked. It then opens both transactions and allocates RefNo and
    ''' RecIssNo. It writes one Collection row per list item, plus a contra row, an optional
    ''' petty-cash CollTran row and a discount row. It then writes one OutStanding row, clears the
    ''' lock, commits, writes the print file and resets the form.
    ''' </summary>
    Private Sub SAVE()
        Dim TCusCode As Double 'Party code
        Dim k As Integer
        Dim i As Integer
        Dim RefNo As Double
        Dim RecIssNo As Long
        Dim price As Double, DiscountCode As Double
        Dim TransFlag As Integer, counter As Integer
        Dim voucher As String
        Dim YearControl As String
        Dim CreditCode As Double
        Dim IRS As New ADODB.Recordset
        Dim cresponse As String
        Dim response As String
        Dim cmdBConview As SqlCommand
        ' The party combo text carries a code after a backtick; Mid from just past the backtick
        ' yields that code. For "ABC`125" this gives 125. With no backtick, InStr returns 0, so
        ' Mid starts at 1 and Val of a plain name is 0, which is rejected here.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' Compares against the server date held on MainForm, so a wrong local clock does not let a
        ' future date through.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' Only the exact texts PAYMENT and RECEIPT pass. Later branches test only for PAYMENT and
        ' treat everything else as a receipt, so this check keeps those else-branches limited to
        ' RECEIPT.
        If cboPayRec.Text = "PAYMENT" Or cboPayRec.Text = "RECEIPT" Then
        Else
            MsgBox("Invalid Payment Receipt Type", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' Uses the same backtick parse as the party code. A project with no numeric code after the
        ' backtick gives 0 and stops the save.
        If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then
            MsgBox("Project Name Empty", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' Val returns 0 for empty or non-numeric text, so both are rejected; a negative total is
        ' not.
        If Val(TxtTotal.Text) = 0 Then
            MsgBox("Invalid Amount", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' For any EntMode other than 1 or 2, response stays empty and the save falls through to
        ' the "No Record Save" message.
        response = ""
        If EntMode = 1 Then
            response = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        If EntMode = 2 Then
            response = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        If response = vbYes Then
            ' From here on, any runtime error jumps to L1. There, both transactions are rolled
            ' back if they were started, and the user can retry from lp.
            On Error GoTo L1
            cmdBConview = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            Dim REFMES As Integer
' Retry point used by Resume lp after a rollback. TransFlag is cleared so that L1 rolls back only
' transactions begun in the current pass.
lp:
            TransFlag = 0
            Dim Lstaddview As ListView = LstAdd
            ' Counts failed polls of BControl in the wait loop below.
            REFMES = 0
            Dim drbacc As SqlDataReader
            ' CreditCode is used as CusCode or AgainstCusCode when CHKCUSTOMER is ticked. A
            ' missing row, a null ParamLong and a stored zero all leave it at 0 and abort the
            ' save.
            drbacc = SKDATA("select * from paramcontrol where paramcode='CREDITCODE'", MainCon)
            If drbacc.Read Then
                If drbacc!paramlong IsNot DBNull.Value Then
                    CreditCode = drbacc!ParamLong
                End If
            End If
            drbacc.Close()
            ' These aborts happen before any transaction begins, so there is nothing to roll back.
            If Val(CreditCode) = 0 Then
                MsgBox("Please Fill ParamControl Set CREDIT Account Code", MsgBoxStyle.OkOnly)
                TxtBal.Focus()
                Exit Sub
            End If
            DiscountCode = 0

            ' DiscountCode is the CusCode of the discount Collection row. It is required even when
            ' no discount is entered.
            drbacc = SKDATA("select * from paramcontrol where paramcode='DISCOUNTCODE'", MainCon)
            If drbacc.Read Then
                If drbacc!paramlong IsNot DBNull.Value Then
                    DiscountCode = drbacc!ParamLong
                End If
            End If
            drbacc.Close()
            If Val(DiscountCode) = 0 Then
                MsgBox("Please Fill ParamControl Set DISCOUNTCODE Account Code", MsgBoxStyle.OkOnly)
                TxtBal.Focus()
                Exit Sub
            End If
            Dim RS As SqlDataReader
            ' Busy-waits for a BControl row whose Lok is not 'Y'. Polls 1 to 999 retry at once
            ' without any message. On the 1000th failure the user is asked: Yes resets the counter
            ' and keeps polling, No aborts before any transaction is opened. RefNo and YearControl
            ' read here are replaced by the locked read below.
            While (True)
                RS = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If RS.Read Then
                    If RS!RefNo IsNot DBNull.Value Then
                        RefNo = RS!RefNo
                    End If
                    ' Concatenating with "" turns a null YearControl into an empty string. IIf
                    ' evaluates both branches, so the null never reaches the variable directly.
                    YearControl = IIf(RS!YearControl & "" = "", "", RS!YearControl)
                    If RS.IsClosed = False Then
                        RS.Close()
                    End If
                    Exit While
                Else
                    If RS.IsClosed = False Then
                        RS.Close()
                    End If
                    REFMES += 1
                    If REFMES < 1000 Then

                    Else
                        cresponse = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                        If cresponse = vbYes Then
                            REFMES = 0
                            Continue While
                        Else
                            MsgBox("Sorry this Record Not Save")
                            Exit Sub
                        End If
                    End If
                End If
            End While

            ' Both transactions begin only after the lock flag was seen clear. TransFlag = 1 then
            ' tells L1 that both must be rolled back on error.
            TRANS = TranCon.BeginTransaction()

            ADOMainCon.BeginTrans()
            TransFlag = 1
            If MainCon.State <> ConnectionState.Closed Then
                MainCon.Close()
            End If

            ' The updlock and holdlock hints keep the BControl row locked until TRANS ends. A
            ' second save then blocks here instead of reading the same RefNo. The statement runs
            ' once with ExecuteNonQuery to take the lock, then again as a reader to fetch the
            ' values.
            cmdBConview = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock, holdlock)", TranCon, TRANS)
            MainCon.Open()
            cmdBConview.ExecuteNonQuery()
            MainForm.RSS = cmdBConview.ExecuteReader
            ' These are defaults for an empty or null source. Otherwise RefNo is the stored value
            ' plus one: a stored 4520 gives 4521.
            RecIssNo = 1
            RefNo = 0
            YearControl = ""
            If MainForm.RSS.Read Then
                If MainForm.RSS!RefNo IsNot DBNull.Value Then
                    RefNo = MainForm.RSS!RefNo + 1
                End If
                YearControl = IIf(MainForm.RSS!YearControl & "" = "", "", MainForm.RSS!YearControl)
            End If
            If MainForm.RSS.IsClosed = False Then
                MainForm.RSS.Close()
            End If
            ' For the three listed compcode values, numbering is kept per cash counter row
            ' selected in CboCashCounter. For every other company, the next number comes from the
            ' maximum across all CashCounter rows: a maximum OutStandReceiptNo of 87 gives
            ' RecIssNo 88.
            If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "HEADS" Then
                IRS = SKDATAADODB("Select * from CashCounter where cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'", ADOMainCon)
            Else
                IRS = SKDATAADODB("Select max(OutStandIssueNo) OutStandIssueNo,max(OutStandReceiptNo) OutStandReceiptNo from CashCounter ", ADOMainCon)
            End If
            ' BOF false means a row came back. PAYMENT takes the issue counter; any other type
            ' takes the receipt counter. A null counter leaves RecIssNo at 1.
            If IRS.BOF = False Then
                If cboPayRec.Text = "PAYMENT" Then
                    If IRS("OutStandIssueNo").Value IsNot DBNull.Value Then
                        RecIssNo = IRS("OutStandIssueNo").Value + 1
                    End If
                Else
                    If IRS("OutStandReceiptNo").Value IsNot DBNull.Value Then
                        RecIssNo = IRS("OutStandReceiptNo").Value + 1
                    End If
                End If
            End If
            If Not IRS.State Then
                IRS.Close()
            End If
            ' One command shared on MainForm and bound to TRANS. Every later SQL statement in this
            ' method reuses it by swapping CommandText, so all of them commit or roll back
            ' together.
            MainForm.StrSqlT = New SqlCommand("select * from Collection", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' Edit mode keeps the original receipt number and stores the new RefNo without setting
            ' Lok. It marks the previous Collection and OutStanding rows with de='Y' plus the
            ' staff code, date and time. Those rows are matched on the Rdate currently shown, so
            ' they are marked only if the date was left unchanged. Fresh rows are then inserted
            ' below.
            If EntMode = 2 Then
                RecIssNo = EReceiptNo
                MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RefNo
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' " _
                 & "where BillNo=" & Val(EReceiptNo) & "" _
                 & " and RefNo=" & Val(ERefNo) & "" _
                 & " and YearControl =" & Trim(EYearNo) & "" _
                 & " and Rdate='" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "'"
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' " _
                & "where RecIssNo=" & Val(EReceiptNo) & "" _
                & " and RefNo=" & Val(ERefNo) & "" _
                & " and YearControl =" & Trim(EYearNo) & "" _
                & " and Rdate='" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "'"
                MainForm.StrSqlT.ExecuteNonQuery()
            Else
                ' New records set Lok='Y' together with the new RefNo inside TRANS, then advance
                ' the matching cash counter number through the ADO connection. The ADO transaction
                ' is committed separately at the end.
                If cboPayRec.Text = "PAYMENT" Then
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNo
                    MainForm.StrSqlT.ExecuteNonQuery()
                    If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "HEADS" Then
                        ADOMainCon.Execute("Update Cashcounter set OutStandIssueNo=" & RecIssNo & "  where cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'")
                    Else
                        ' With no WHERE clause, every CashCounter row receives the same issue
                        ' number, which matches the max-over-all-rows read above.
                        ADOMainCon.Execute("Update Cashcounter set OutStandIssueNo=" & RecIssNo)
                    End If
                Else
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNo
                    MainForm.StrSqlT.ExecuteNonQuery()
                    If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "HEADS" Then
                        ADOMainCon.Execute("Update Cashcounter set OutStandReceiptNo=" & RecIssNo & "  where cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'")
                    Else
                        ADOMainCon.Execute("Update Cashcounter set OutStandReceiptNo=" & RecIssNo)
                    End If
                End If
            End If
            ' A ticked opening-balance box skips all Collection and CollTran rows; only the
            ' OutStanding row further down is written.
            If ChkOpening.Checked = False Then
                ' One Collection row is written per LstAdd item. Subitem 1 holds the row's party
                ' code, 2 the amount, 3 the flag, 6 the remarks, 7 the cheque number and 8 the
                ' cheque date. An empty list writes no rows here, but the contra row is still
                ' written.
                For k = 0 To Lstaddview.Items.Count - 1

                    StrColumn = "CusCode,"
                    ' Val returns a Double, which is stored in the String as its text form; the
                    ' row's own party becomes CusCode.
                    StrInsert = Val(Trim(Lstaddview.Items(k).SubItems(1).Text))

                    StrColumn = StrColumn + "RDate,"
                    ' Dates are written as text in day, three-letter month, four-digit year form
                    ' for the server to parse.
                    StrInsert = StrInsert & ",'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                    ' BillDate is included only when the date picker's check box is ticked;
                    ' otherwise the column is omitted from both lists.
                    If Me.DtpTranDate.Checked Then
                        StrColumn = StrColumn + "BillDate,"
                        StrInsert = StrInsert & "'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn + "BillNo,"
                    ' A typed transaction number is used as BillNo unless it is blank or NONE.
                    ' Otherwise BillNo is built as CP or CR, plus the cash counter code, RecIssNo,
                    ' a dash, YearControl and the branch code. Counter C1, number 88, YearControl
                    ' AB and branch 3 on a receipt give CRC188-AB3.
                    If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
                        StrInsert = StrInsert + "'" & Replace(Trim(CboTranNo.Text), "'", "''") & "',"
                    Else
                        If cboPayRec.Text = "PAYMENT" Then
                            StrInsert = StrInsert + "'CP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(RecIssNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                        Else
                            StrInsert = StrInsert + "'CR" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(RecIssNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                        End If
                    End If

                    ' The first letter of BType is R for credit card, B for cheque and C for
                    ' anything else, including PETTYCASH. The suffix is PAY for payments and REC
                    ' for receipts.
                    StrColumn = StrColumn + "BType,"
                    If cboPayRec.Text = "PAYMENT" Then
                        If Trim(CboColl.Text) = "CREDITCARD" Then
                            StrInsert += "'RPAY',"
                        ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert += "'BPAY',"
                        Else
                            StrInsert += "'CPAY',"
                        End If
                    Else
                        If Trim(CboColl.Text) = "CREDITCARD" Then
                            StrInsert += "'RREC',"
                        ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert += "'BREC',"
                        Else
                            StrInsert += "'CREC',"
                        End If
                    End If
                    ' The quantity and weight columns are always written as zero for these
                    ' entries.
                    StrColumn = StrColumn + "Pieces,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Weight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "LessWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Amount,"
                    ' The amount is formatted to two decimals; a non-numeric cell becomes 0.00.
                    StrInsert = StrInsert & Format(Val(Lstaddview.Items(k).SubItems(2).Text), "0.00") & ","
                    StrColumn = StrColumn + "flag,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Lstaddview.Items(k).SubItems(3).Text), "'", "''") & "',"
                    StrColumn = StrColumn + "TCusCode,"
                    ' TCusCode is always the form's party, while CusCode above is the party on
                    ' this list row.
                    StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert & RefNo & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert & RecIssNo & ","

                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn + "Remarks,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Lstaddview.Items(k).SubItems(6).Text), "'", "''") & "',"
                    ' ChqNo and ChqDate are added only when their cells hold text, and the cheque
                    ' date cell is stored as typed.
                    If Trim(Lstaddview.Items(k).SubItems(7).Text) <> "" Then
                        StrColumn = StrColumn + "ChqNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(Lstaddview.Items(k).SubItems(7).Text), "'", "''") & "',"
                    End If
                    If Trim(Lstaddview.Items(k).SubItems(8).Text) <> "" Then
                        StrColumn = StrColumn + "ChqDate,"
                        StrInsert = StrInsert & "'" & Replace(Trim(Lstaddview.Items(k).SubItems(8).Text), "'", "''") & "',"
                    End If

                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "upstaff,"
                    ' The staff code comes from the label on frmRENVARA here, while the edit-mode
                    ' updates above use UserCode.
                    StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                    StrColumn = StrColumn + "uptime,"
                    ' The time is not zero-padded, so nine seconds past 9:05 is written as 9:5:9.
                    StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'N',"
                    ' CashCounterReport is written as 'N' only for petty cash; for other
                    ' collection types the column is omitted.
                    If Trim(CboColl.Text) = "PETTYCASH" Then
                        StrColumn = StrColumn + "CashCounterReport,"
                        StrInsert = StrInsert + "'N',"
                    End If
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","

                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'ADVANCE',"
                    ' RecIss is the last column, so neither list gets a trailing comma. List rows
                    ' carry 'R' for a payment and 'I' for a receipt, the opposite of the contra
                    ' row below.
                    StrColumn = StrColumn + "RecIss"
                    If cboPayRec.Text = "PAYMENT" Then
                        StrInsert = StrInsert + "'R'"
                    Else
                        StrInsert = StrInsert + "'I'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                Next

                ' Contra row for the whole total. CusCode is the credit account when CHKCUSTOMER
                ' is ticked, otherwise the party. Amount is TxtTotal, flag is CP or CR, and
                ' remarks come from TxtRemarks instead of the list.
                StrColumn = "CusCode,"
                If CHKCUSTOMER.Checked = True Then
                    StrInsert = CreditCode
                Else
                    StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
                StrColumn = StrColumn + "RDate,"
                StrInsert = StrInsert & ",'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                If Me.DtpTranDate.Checked Then
                    StrColumn = StrColumn + "BillDate,"
                    StrInsert = StrInsert & "'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                End If
                StrColumn = StrColumn + "BillNo,"
                If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
                    StrInsert = StrInsert + "'" & Replace(Trim(CboTranNo.Text), "'", "''") & "',"
                Else
                    If cboPayRec.Text = "PAYMENT" Then
                        StrInsert = StrInsert + "'CP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(RecIssNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    Else
                        StrInsert = StrInsert + "'CR" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(RecIssNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    End If
                End If


                StrColumn = StrColumn + "BType,"
                If cboPayRec.Text = "PAYMENT" Then
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert += "'RPAY',"
                    ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert += "'BPAY',"
                    Else
                        StrInsert += "'CPAY',"
                    End If
                Else
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert += "'RREC',"
                    ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert += "'BREC',"
                    Else
                        StrInsert += "'CREC',"
                    End If
                End If
                StrColumn = StrColumn + "Pieces,"
                StrInsert = StrInsert + "0,"
                StrColumn = StrColumn + "Weight,"
                StrInsert = StrInsert + "0,"
                StrColumn = StrColumn + "LessWeight,"
                StrInsert = StrInsert + "0,"
                StrColumn = StrColumn + "NetWeight,"
                StrInsert = StrInsert + "0,"
                StrColumn = StrColumn + "PureWeight,"
                StrInsert = StrInsert + "0,"
                StrColumn = StrColumn + "Amount,"
                StrInsert = StrInsert & Format(Val(TxtTotal.Text), "0.00") & ","
                StrColumn = StrColumn + "flag,"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert + "'CP',"
                Else
                    StrInsert = StrInsert + "'CR',"
                End If
                StrColumn = StrColumn + "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn + "RefNo,"
                StrInsert = StrInsert & RefNo & ","
                StrColumn = StrColumn + "RecIssNo,"
                StrInsert = StrInsert & RecIssNo & ","
                StrColumn = StrColumn + "YearControl,"
                StrInsert = StrInsert & "'" & YearControl & "',"
                StrColumn = StrColumn + "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                ' Both cheque columns depend on TxtChqNo alone; the date comes from DtpChqdate
                ' even if that picker was never touched.
                If Trim(TxtChqNo.Text) <> "" Then
                    StrColumn = StrColumn + "ChqNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                End If
                If Trim(TxtChqNo.Text) <> "" Then
                    StrColumn = StrColumn + "ChqDate,"
                    StrInsert = StrInsert & "'" & Format(Me.DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn + "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn + "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                StrColumn = StrColumn + "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn + "updated,"
                StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                StrColumn = StrColumn + "uptime,"
                StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn + "edi,"
                StrInsert = StrInsert + "'N',"
                StrColumn = StrColumn + "de,"
                StrInsert = StrInsert + "'N',"
                ' ProjectCode sits before CashCounterReport here and after it in the list rows.
                ' Column order does not matter as long as each name stays paired with its value.
                StrColumn = StrColumn + "ProjectCode,"
                StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                If Trim(CboColl.Text) = "PETTYCASH" Then
                    StrColumn = StrColumn + "CashCounterReport,"
                    StrInsert = StrInsert + "'N',"
                End If
                StrColumn = StrColumn + "EntryPoint,"
                StrInsert = StrInsert + "'ADVANCE',"
                StrColumn = StrColumn + "RecIss"
                ' RecIss here is 'I' for a payment and 'R' for a receipt, balancing the list rows
                ' written with the opposite letter.
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert + "'I'"
                Else
                    StrInsert = StrInsert + "'R'"
                End If
                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

                ' For petty cash, a CollTran row mirrors the contra row. It adds Discount and
                ' fixed AdjFlag, PettyCash, BillType and LineOrder values, and omits EntryPoint
                ' and CashCounterReport.
                If Trim(CboColl.Text) = "PETTYCASH" Then
                    StrColumn = "CusCode,"
                    If CHKCUSTOMER.Checked = True Then
                        StrInsert = CreditCode
                    Else
                        StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))
                    End If

                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert & ",'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                    If Me.DtpTranDate.Checked Then
                        StrColumn = StrColumn + "BillDate,"
                        StrInsert = StrInsert & "'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                    End If
                    StrColumn = StrColumn + "BillNo,"
                    If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
                        StrInsert = StrInsert + "'" & Replace(Trim(CboTranNo.Text), "'", "''") & "',"
                    Else
                        If cboPayRec.Text = "PAYMENT" Then
                            StrInsert = StrInsert + "'CP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(RecIssNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                        Else
                            StrInsert = StrInsert + "'CR" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(RecIssNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                        End If
                    End If

                    StrColumn = StrColumn + "BType,"
                    If cboPayRec.Text = "PAYMENT" Then
                        If Trim(CboColl.Text) = "CREDITCARD" Then
                            StrInsert += "'RPAY',"
                        ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert += "'BPAY',"
                        Else
                            StrInsert += "'CPAY',"
                        End If
                    Else
                        If Trim(CboColl.Text) = "CREDITCARD" Then
                            StrInsert += "'RREC',"
                        ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert += "'BREC',"
                        Else
                            StrInsert += "'CREC',"
                        End If
                    End If
                    StrColumn = StrColumn + "Pieces,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Weight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "LessWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Amount,"
                    StrInsert = StrInsert & Format(Val(TxtTotal.Text), "0.00") & ","
                    StrColumn = StrColumn + "flag,"
                    If cboPayRec.Text = "PAYMENT" Then
                        StrInsert = StrInsert + "'CP',"
                    Else
                        StrInsert = StrInsert + "'CR',"
                    End If
                    StrColumn = StrColumn + "TCusCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert & RefNo & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert & RecIssNo & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn + "Remarks,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn + "ChqNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                    End If
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn + "ChqDate,"
                        StrInsert = StrInsert & "'" & Format(Me.DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'N',"

                    ' The discount amount is carried on this CollTran row even when it is zero.
                    StrColumn = StrColumn + "Discount,"
                    StrInsert = StrInsert & Format(Val(TxtDiscount.Text), "0.00") & ","

                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","

                    StrColumn = StrColumn + "AdjFlag,"
                    StrInsert = StrInsert + "'Y',"

                    StrColumn = StrColumn + "PettyCash,"
                    StrInsert = StrInsert + "'Y',"

                    StrColumn = StrColumn + "BillType,"
                    StrInsert = StrInsert + "'PA',"

                    StrColumn = StrColumn + "RecIss,"
                    If cboPayRec.Text = "PAYMENT" Then
                        StrInsert = StrInsert + "'I',"
                    Else
                        StrInsert = StrInsert + "'R',"
                    End If
                    ' LineOrder closes both lists, so the preceding RecIss value ends with a comma
                    ' here.
                    StrColumn = StrColumn + "LineOrder"
                    StrInsert = StrInsert + "5"

                    MainForm.StrSqlT.CommandText = "insert into CollTran(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If

                ' Any non-zero discount, negative included, adds a Collection row against the
                ' discount account with flag LS. Its RecIss follows the list rows, 'R' for a
                ' payment.
                If Val(TxtDiscount.Text) <> 0 Then
                    StrColumn = "CusCode,"
                    StrInsert = DiscountCode
                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert & ",'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                    If Me.DtpTranDate.Checked Then
                        StrColumn = StrColumn + "BillDate,"
                        StrInsert = StrInsert & "'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                    End If
                    StrColumn = StrColumn + "BillNo,"
                    If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
                        StrInsert = StrInsert + "'" & Replace(Trim(CboTranNo.Text), "'", "''") & "',"
                    Else
                        If cboPayRec.Text = "PAYMENT" Then
                            StrInsert = StrInsert + "'CP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(RecIssNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                        Else
                            StrInsert = StrInsert + "'CR" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(RecIssNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                        End If
                    End If


                    StrColumn = StrColumn + "BType,"
                    If cboPayRec.Text = "PAYMENT" Then
                        If Trim(CboColl.Text) = "CREDITCARD" Then
                            StrInsert += "'RPAY',"
                        ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert += "'BPAY',"
                        Else
                            StrInsert += "'CPAY',"
                        End If
                    Else
                        If Trim(CboColl.Text) = "CREDITCARD" Then
                            StrInsert += "'RREC',"
                        ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert += "'BREC',"
                        Else
                            StrInsert += "'CREC',"
                        End If
                    End If
                    StrColumn = StrColumn + "Pieces,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Weight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "LessWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "NetWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "PureWeight,"
                    StrInsert = StrInsert + "0,"
                    StrColumn = StrColumn + "Amount,"
                    ' Amount is the discount itself, not the total.
                    StrInsert = StrInsert & Format(Val(TxtDiscount.Text), "0.00") & ","
                    StrColumn = StrColumn + "flag,"
                    StrInsert = StrInsert + "'LS',"
                    StrColumn = StrColumn + "TCusCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn + "RefNo,"
                    StrInsert = StrInsert & RefNo & ","
                    StrColumn = StrColumn + "RecIssNo,"
                    StrInsert = StrInsert & RecIssNo & ","
                    StrColumn = StrColumn + "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn + "Remarks,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn + "ChqNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                    End If
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn + "ChqDate,"
                        StrInsert = StrInsert & "'" & Format(Me.DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn + "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn + "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert + "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert + "'N',"
                    If Trim(CboColl.Text) = "PETTYCASH" Then
                        StrColumn = StrColumn + "CashCounterReport,"
                        StrInsert = StrInsert + "'N',"
                    End If
                    StrColumn = StrColumn + "ProjectCode,"
                    StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","

                    StrColumn = StrColumn + "EntryPoint,"
                    StrInsert = StrInsert + "'ADVANCE',"
                    StrColumn = StrColumn + "RecIss"
                    If cboPayRec.Text = "PAYMENT" Then
                        StrInsert = StrInsert + "'R'"
                    Else
                        StrInsert = StrInsert + "'I'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
            End If
            ' Only the local reference is cleared; LstAdd and its items are left as they are.
            Lstaddview = Nothing

            ' The OutStanding row is written for every save, opening entries included. CusCode is
            ' always the party, and AgainstCusCode is the credit account or the party, depending
            ' on CHKCUSTOMER.
            StrColumn = "CusCode,"
            StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            StrColumn = StrColumn + "AgainstCusCode,"
            If CHKCUSTOMER.Checked = True Then
                StrInsert = StrInsert & CreditCode & ","
            Else
                StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            End If
            StrColumn = StrColumn + "RDate,"
            StrInsert = StrInsert & "'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            If Me.DtpTranDate.Checked Then
                StrColumn = StrColumn + "BillDate,"
                StrInsert = StrInsert & "'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            End If
            ' DueDate is always written, from DtpDueDate, unlike BillDate.
            StrColumn = StrColumn + "DueDate,"
            StrInsert = StrInsert & "'" & Format(Me.DtpDueDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn + "BillNo,"
            If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
                StrInsert = StrInsert + "'" & Replace(Trim(CboTranNo.Text), "'", "''") & "',"
            Else
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert + "'CP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(RecIssNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                Else
                    StrInsert = StrInsert + "'CR" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(RecIssNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                End If
            End If
            StrColumn = StrColumn + "BType,"
            If cboPayRec.Text = "PAYMENT" Then
                If Trim(CboColl.Text) = "CREDITCARD" Then
                    StrInsert += "'RPAY',"
                ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                    StrInsert += "'BPAY',"
                Else
                    StrInsert += "'CPAY',"
                End If
            Else
                If Trim(CboColl.Text) = "CREDITCARD" Then
                    StrInsert += "'RREC',"
                ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                    StrInsert += "'BREC',"
                Else
                    StrInsert += "'CREC',"
                End If
            End If
            StrColumn = StrColumn + "Amount,"
            StrInsert = StrInsert & Format(Val(TxtTotal.Text), "0.00") & ","
            StrColumn = StrColumn + "RefNo,"
            StrInsert = StrInsert & RefNo & ","
            StrColumn = StrColumn + "RecIssNo,"
            ' Val of a Long gives the same number; the Collection rows write RecIssNo directly.
            StrInsert = StrInsert & Val(RecIssNo) & ","
            StrColumn = StrColumn + "YearControl,"
            StrInsert = StrInsert & "'" & YearControl & "',"
            StrColumn = StrColumn + "Remarks,"
            ' When the salary box is ticked, the fixed remark SALARY ADJT replaces the typed
            ' remarks.
            If ChkSalary.Checked = False Then
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
            Else
                StrInsert = StrInsert + "'SALARY ADJT',"
            End If
            If Trim(TxtChqNo.Text) <> "" Then
                StrColumn = StrColumn + "ChqNo,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
            End If
            If Trim(TxtChqNo.Text) <> "" Then
                StrColumn = StrColumn + "ChqDate,"
                StrInsert = StrInsert & "'" & Format(Me.DtpChqdate.Value, "dd/MMM/yyyy") & "',"
            End If
            StrColumn = StrColumn + "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"
            StrColumn = StrColumn + "CashCounterCode,"
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
            StrColumn = StrColumn + "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn = StrColumn + "ProjectCode,"
            StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
            StrColumn = StrColumn + "updated,"
            StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn + "upstaff,"
            StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
            StrColumn = StrColumn + "uptime,"
            StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn + "edi,"
            StrInsert = StrInsert + "'N',"
            StrColumn = StrColumn + "de,"
            StrInsert = StrInsert + "'N',"
            StrColumn = StrColumn + "RecPay,"
            StrInsert = StrInsert + "'M',"
            StrColumn = StrColumn + "Flag,"
            ' Flag is PB when RadioPB is selected, otherwise an empty string.
            If RadioPB.Checked Then
                StrInsert = StrInsert + "'PB',"
            Else
                StrInsert = StrInsert + "'',"
            End If
            StrColumn = StrColumn + "EntryPoint,"
            StrInsert = StrInsert + "'ADVANCE',"
            StrColumn = StrColumn + "RecIss"
            If cboPayRec.Text = "PAYMENT" Then
                StrInsert = StrInsert + "'I'"
            Else
                StrInsert = StrInsert + "'R'"
            End If
            MainForm.StrSqlT.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Lok goes back to 'N' inside the same transaction. A rollback undoes both this and
            ' the earlier 'Y', and a commit releases the row for other sessions.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()

' Reached both by normal fall-through and by any error since On Error GoTo L1. An empty
' Err.Description is what distinguishes success.
L1:
            If Trim(Err.Description) <> "" Then
                ' Yes rolls back and resumes at lp, which re-reads the parameters, waits for the
                ' lock again and allocates fresh numbers. No rolls back with no further message,
                ' then still runs cls and CmdAdd_Click below.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""
                    ' TransFlag is 1 only after both BeginTrans calls succeeded. Errors during
                    ' parameter reads or polling leave nothing to roll back.
                    If TransFlag = 1 Then
                        TRANS.Rollback()
                        ADOMainCon.RollbackTrans()
                    End If
                    Err.Description = ""
                    Resume lp
                Else
                    Err.Description = ""
                    If TransFlag = 1 Then
                        TRANS.Rollback()
                        ADOMainCon.RollbackTrans()
                    End If
                End If
            Else
                ' The SqlClient transaction is committed first, then the ADO one that holds the
                ' cash counter update.
                TRANS.Commit()
                ADOMainCon.CommitTrans()
                ' Errors from here on go to L2 and only show a message; the committed data stays
                ' in place.
                On Error GoTo L2
                If cboPayRec.Text = "PAYMENT" Then
                    MsgBox("PaymentNo : " & RecIssNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                Else
                    MsgBox("ReceiptNo : " & RecIssNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                End If
                ' SupSalPrint.txt in SKCurDir is rewritten on every save with label-colon-value
                ' lines just before RecPrint is called. Labels are padded with spaces so the
                ' colons line up, and BillType is always J.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RecIssNo))
                PrintLine(1, "BillType" & Space(4) & ":J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearControl))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                Call RecPrint()
L2:
                ' Clears the error so the description does not linger into later checks.
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description, MsgBoxStyle.OkOnly)
                    Err.Clear()
                End If
            End If
            ' Runs after a successful save and after a declined retry alike, clearing the form and
            ' starting a new entry.
            Call cls()
            CmdAdd_Click(CmdAdd, SKClick)
            ' For the listed compcode values, the cursor returns to the transaction date for the
            ' next entry.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                Me.DtpTranDate.Focus()
            End If
        Else
            ' Reached when the user answers No, or when EntMode is neither 1 nor 2.
            MsgBox("No Record Save", MsgBoxStyle.OkOnly)
        End If
    End Sub

End Class
