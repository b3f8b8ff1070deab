' Saves one staff salary entry from the form as a single database transaction, then writes a short
' summary file. SAVE first checks the dates and the code picked in each combo. It loads the cash,
' credit and salary account codes from paramcontrol, waits until a BControl row is not flagged
' Lok='Y', then opens TRANS on TranCon and reserves the next SalaryPayNo and RefNo. It inserts one
' SalaryTran row and two Collection rows, plus one OutStanding row and one extra Collection row
' for each grid line with a nonzero amount. All of them share the same RefNo, SPNO and YearControl
' and run under TRANS, so they are committed together at L4 or rolled back together at ERR1.
Imports System.Data.SqlClient

Partial Public Class frmSalary
    Inherits System.Windows.Forms.Form
#Region "SAVE"
    ''' <summary>
    ''' Combo text is expected as name`code: each check takes the text after the first backtick and
    ''' treats a Val of zero as no selection. Example: ABC`25 gives InStr 4, so Mid starts at 5 and
    ''' returns 25. With no backtick InStr returns 0, so Mid starts at 1 and the whole text is
    ''' parsed, which is nonzero only when the text itself starts with a number.
    ''' </summary>
    Private Sub SAVE()
        Dim CashAcCode As Double
        ' Rejects a transaction date later than the server date held on MainForm; nothing is
        ' disabled or locked yet, so leaving here needs no cleanup.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            TxtBalance.Focus()
            Exit Sub
        End If
        If Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Post", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If

        ' The party code checked here is written as CusCode of SalaryTran, as TCusCode of the
        ' Collection rows and as CusCode of the OutStanding rows.
        If Val(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)) = 0 Then
            MsgBox("Invalid Staff Details", MsgBoxStyle.ApplicationModal)
            CmbParty.Focus()
            Exit Sub
        End If

        ' The staff code checked here becomes Oper_Code of the SalaryTran row.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) = 0 Then
            MsgBox("Invalid Staff Name", MsgBoxStyle.ApplicationModal)
            cboStaff.Focus()
            Exit Sub
        End If
        ' upstaff is stamped into every inserted row as UpStaff, so a zero user code blocks the
        ' save before anything is written.
        upstaff = Val(Me.lblUserCode.Text)
        If Val(upstaff) = 0 Then
            MsgBox("Invalid User", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If
        Dim Rst As SqlDataReader

        Dim AddMsgAns As String
        Dim SPNO As Long
        Dim i As Integer
        Dim RefNo As Double
        Dim YearControl As String
        Dim TpOnCus As Double
        AddMsgAns = ""

        ' EntMode 1 asks to add and EntMode 2 asks to edit, and both lead to the same inserts
        ' below. Any other EntMode shows no prompt, so the save falls through to the No Record
        ' Save branch.
        If EntMode = 1 Then
            AddMsgAns = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        If EntMode = 2 Then
            AddMsgAns = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        If AddMsgAns = vbYes Then
            ' The button stays disabled while the save runs so it cannot be clicked again
            ' meanwhile; each early exit below sets it back to Enabled before leaving.
            CmdSave.Enabled = False
            ' From here a runtime error jumps to ERR1, which offers to retry from L5.
            On Error GoTo ERR1


            ' This first BControl command is only an object to hold; it is replaced by an UPDLOCK
            ' select on TranCon once TRANS is open and later reused for the SalaryTran insert.
            Dim BcontrolCmd As New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)

' Both GoTo L5 and Resume L5 land here, so a retry repeats the parameter reads, the lock wait and
' the whole posting, and takes fresh numbers from BControl.
L5:              'Control Table Record Lock Condition
            ' i counts lock polls. ERR1 checks whether TRANS is still open to decide whether
            ' there is anything to roll back.
            i = 0

            Dim creditcode, salarycode As Double
            i = 0
            ' The three paramcontrol lookups run through SKDATA on MainCon before any transaction,
            ' and each must yield a nonzero ParamLong. A missing row or a NULL ParamLong leaves
            ' the variable unchanged.
            Rst = SKDATA("select * from paramcontrol where paramcode='CASHCODE'", MainCon)


            If Rst.Read Then
                If Not IsDBNull(Rst.Item("paramlong")) Then cashcode = Rst.Item("ParamLong")
            End If
            ' The test is on cashcode itself, so the CASHCODE parameter must exist even when a
            ' cash account is picked in CboCashAc.
            If Val(cashcode) = 0 Then MsgBox("Please Fill ParamControl Set CASH Account Code", MsgBoxStyle.ApplicationModal) : CmdSave.Enabled = True : Exit Sub

            ' CashAcCode is the account the cash side posts to: the CASHCODE parameter by
            ' default, or the code picked in CboCashAc.
            CashAcCode = cashcode
            If Trim(CboCashAc.Text) <> "" Then
                ' A nonblank CboCashAc must carry a nonzero code after its backtick; a blank one
                ' keeps the parameter value as the cash account.
                If Val(Trim(Mid(Trim(CboCashAc.Text), InStr(Trim(CboCashAc.Text), "`") + 1))) = 0 Then
                    MsgBox("Invalid A/C", MsgBoxStyle.ApplicationModal)
                    CmdSave.Enabled = True
                    Exit Sub
                End If
                CashAcCode = Val(Trim(Mid(Trim(CboCashAc.Text), InStr(Trim(CboCashAc.Text), "`") + 1)))
            End If
            If Val(CashAcCode) = 0 Then MsgBox("Please Fill ParamControl Set CASH Account Code", MsgBoxStyle.ApplicationModal) : CmdSave.Enabled = True : Exit Sub
            Rst = SKDATA("select * from paramcontrol where paramcode='CREDITCODE'", MainCon)


            If Rst.Read Then
                If Not IsDBNull(Rst.Item("paramlong")) Then creditcode = Rst.Item("ParamLong")
            End If
            ' creditcode is only posted to for grid lines whose Item(i, 8) is zero, but it is
            ' required before any posting starts.
            If Val(creditcode) = 0 Then MsgBox("Please Fill ParamControl Set CREDIT Account Code", MsgBoxStyle.ApplicationModal) : CmdSave.Enabled = True : Exit Sub

            ' salarycode is zeroed before its lookup, so a missing SALARYCODE row always fails the
            ' check below.
            salarycode = 0

            Rst = SKDATA("select * from paramcontrol where paramcode='SALARYCODE'", MainCon)
            If Rst.Read Then
                If Not IsDBNull(Rst.Item("paramlong")) Then salarycode = Rst.Item("ParamLong")
            End If
            If Val(salarycode) = 0 Then MsgBox("Please Fill ParamControl Set SALARYCODE Account Code", MsgBoxStyle.ApplicationModal) : CmdSave.Enabled = True : Exit Sub

            ' Waits until BControl has a row whose Lok is not 'Y'. The RefNo and YearControl read
            ' here are overwritten after TRANS opens, so the numbers actually saved come from the
            ' locked read. The reader is closed on both paths because TranCon runs
            ' BeginTransaction and further commands next, which an open reader on that connection
            ' would block unless it allows multiple active result sets. After 1000 failed polls
            ' the user decides: Yes jumps to L5, where i starts again at 0; No gives up with
            ' nothing written.
            Do
                Rst = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If Rst.Read Then
                    If Not IsDBNull(Rst.Item("RefNo")) Then RefNo = Rst.Item("RefNo")
                    YearControl = IIf(Rst.Item("YearControl") & "" = "", "", Rst.Item("YearControl"))

                    If Not Rst.IsClosed Then Rst.Close()
                    Exit Do
                Else
                    If Not Rst.IsClosed Then Rst.Close()
                    i = i + 1
                    If i >= 1000 Then
                        AddMsgAns = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                        If AddMsgAns = vbYes Then
                            GoTo L5
                        Else
                            MsgBox("Sorry this Record Not Save", MsgBoxStyle.ApplicationModal)
                            CmdSave.Enabled = True
                            Exit Sub
                        End If
                    End If
                End If
            Loop

            ' From here TRANS is open, and ERR1 rolls it back.
            TRANS = TranCon.BeginTransaction
            i = 1
            'errors after the transaction opens also go to the error handler
            On Error GoTo ERR1
            ' State is nonzero unless the connection is closed, so MainCon is closed and reopened,
            ' and BControl is read again for the numbers inside TRANS.
            If MainCon.State Then MainCon.Close()
            ' UPDLOCK keeps update locks on the BControl rows it reads until TRANS ends, so
            ' another UPDLOCK read of the same rows waits until this save commits or rolls back.
            BcontrolCmd = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock)", TranCon, TRANS)
            MainCon.Open()

            ' ExecuteNonQuery runs the locking select once and discards its rows, then
            ' ExecuteReader runs it again to read the values; both run inside TRANS.
            BcontrolCmd.ExecuteNonQuery()
            MainForm.RSS = BcontrolCmd.ExecuteReader

            ' The defaults apply when BControl has no row or the columns are NULL, giving SPNO 1
            ' and RefNo 0. Otherwise each is the stored value plus one: SalaryPayNo 41 and RefNo
            ' 900 give SPNO 42 and RefNo 901.
            SPNO = 1
            RefNo = 0
            YearControl = ""

            If MainForm.RSS.Read Then
                If Not IsDBNull(MainForm.RSS.Item("SalaryPayNo")) Then SPNO = MainForm.RSS.Item("SalaryPayNo") + 1
                If Not IsDBNull(MainForm.RSS.Item("RefNo")) Then RefNo = MainForm.RSS.Item("RefNo") + 1
                YearControl = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))
            End If
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()


            ' StrSqlT is created on TranCon and bound to TRANS. Its initial select text is never
            ' executed, because each use below sets CommandText first.
            MainForm.StrSqlT = New SqlCommand("select * from Collection", TranCon)
            MainForm.StrSqlT.Transaction = TRANS

            ' Writes the reserved numbers back and sets Lok='Y' on every BControl row, since the
            ' statement has no WHERE clause. The Lok='N' reset near the end runs in the same
            ' TRANS, so a rollback undoes this flag and the number bump together.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'" & ",RefNo=" & RefNo & ",SalaryPayNo=" & SPNO
            MainForm.StrSqlT.ExecuteNonQuery()

            '*********************************************************
            'INSERT for SalaryTran

            StrColumn = "Oper_Code,"
            ' StrColumn and StrInsert are built in step: each column name appended with a comma is
            ' matched by exactly one value appended with a comma, and the last pair has no comma,
            ' so a column must be added or removed on both lines together. Numbers go through Val,
            ' so a blank or non-numeric box stores 0.
            StrInsert = Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "Post,"
            ' Post stores the whole combo text, name and backtick included, trimmed and
            ' uppercased, with single quotes doubled so they stay inside the SQL literal.
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(cboPost.Text)), "'", "''") & "',"
            StrColumn = StrColumn & "Salary,"
            ' Salary and Basic are formatted with one decimal and the other amounts with two, and
            ' Format rounds: 1234.567 is written as 1234.6 here and as 1234.57 under 0.00.
            StrInsert = StrInsert & Format(Val(TxtSalary.Text), "0.0") & ","
            StrColumn = StrColumn & "Basic,"
            StrInsert = StrInsert & Format(Val(TxtBasic.Text), "0.0") & ","
            StrColumn = StrColumn & "DA,"
            StrInsert = StrInsert & Format(Val(TxtDA.Text), "0.00") & ","
            StrColumn = StrColumn & "HRA,"
            StrInsert = StrInsert & Format(Val(TxtHRA.Text), "0.00") & ","
            StrColumn = StrColumn & "PFDEDUCT,"
            StrInsert = StrInsert & Format(Val(TxtPF.Text), "0.00") & ","
            StrColumn = StrColumn & "ESIDEDUCT,"
            StrInsert = StrInsert & Format(Val(TxtESI.Text), "0.00") & ","
            StrColumn = StrColumn & "OTHERDUDUCT,"
            StrInsert = StrInsert & Format(Val(TxtOthDeductions.Text), "0.00") & ","
            StrColumn = StrColumn & "Credit,"
            StrInsert = StrInsert & Format(Val(TxtCredit.Text), "0.00") & ","
            StrColumn = StrColumn & "CrBal,"
            StrInsert = StrInsert & Format(Val(TxtTotBal.Text), "0.00") & ","
            StrColumn = StrColumn & "ReasonDeduct,"
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtReasonDeduct.Text)), "'", "''") & "',"
            StrColumn = StrColumn & "PF,"
            StrInsert = StrInsert & Format(Val(TxtEmployerPF.Text), "0.00") & ","
            StrColumn = StrColumn & "ESI,"
            StrInsert = StrInsert & Format(Val(TxtEmployerESI.Text), "0.00") & ","
            StrColumn = StrColumn & "OTHERS,"
            StrInsert = StrInsert & Format(Val(TxtOthers.Text), "0.00") & ","
            StrColumn = StrColumn & "ReasonAdd,"
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtReasonAdd.Text)), "'", "''") & "',"
            StrColumn = StrColumn & "CONVEYANCE,"
            StrInsert = StrInsert & Format(Val(TxtConveyance.Text), "0.00") & ","
            StrColumn = StrColumn & "CONVEYDAY,"
            StrInsert = StrInsert & Format(Val(TxtConveyDay.Text), "0.00") & ","
            StrColumn = StrColumn & "TOTAL,"
            StrInsert = StrInsert & Format(Val(TxtTotal.Text), "0.00") & ","
            StrColumn = StrColumn & "NETAMT,"
            StrInsert = StrInsert & Format(Val(TxtBalance.Text), "0.00") & ","
            StrColumn = StrColumn & "LEAVECL,"
            StrInsert = StrInsert & Format(Val(TxtBCL.Text), "0.00") & ","
            StrColumn = StrColumn & "LEAVESL,"
            StrInsert = StrInsert & Format(Val(TxtBSL.Text), "0.00") & ","
            StrColumn = StrColumn & "LEAVEEL,"
            StrInsert = StrInsert & Format(Val(TxtBEL.Text), "0.00") & ","
            StrColumn = StrColumn & "LEAVEML,"
            StrInsert = StrInsert & Format(Val(TxtBML.Text), "0.00") & ","
            StrColumn = StrColumn & "LEAVETAKENCL,"
            StrInsert = StrInsert & Format(Val(TxtLCL.Text), "0.00") & ","
            StrColumn = StrColumn & "LEAVETAKENSL,"
            StrInsert = StrInsert & Format(Val(TxtLSL.Text), "0.00") & ","
            StrColumn = StrColumn & "LEAVETAKENEL,"
            StrInsert = StrInsert & Format(Val(TxtLEL.Text), "0.00") & ","
            StrColumn = StrColumn & "LEAVETAKENML,"
            StrInsert = StrInsert & Format(Val(TxtLML.Text), "0.00") & ","
            StrColumn = StrColumn & "LeavePerMonth,"
            StrInsert = StrInsert & Format(Val(TxtLeaveMonth.Text), "0.00") & ","
            StrColumn = StrColumn & "LeaveBonusPerDay,"
            StrInsert = StrInsert & Format(Val(TxtLeaveBonus.Text), "0.00") & ","
            StrColumn = StrColumn & "SalaryPerDay,"
            StrInsert = StrInsert & Format(Val(TxtSalaryDay.Text), "0.00") & ","
            StrColumn = StrColumn & "LeaveBonus,"
            StrInsert = StrInsert & Format(Val(TxtLeaveBonusMonth.Text), "0.00") & ","
            StrColumn = StrColumn & "LeaveSalaryAddDed,"
            StrInsert = StrInsert & Format(Val(TxtLeaveSalaryMonth.Text), "0.00") & ","
            StrColumn = StrColumn & "NoOfLeave,"
            ' TotLeaveDays and TotDays are not read from text boxes and are written through Val
            ' without any decimal format.
            StrInsert = StrInsert & Val(TotLeaveDays) & ","
            StrColumn = StrColumn & "NoOfDaysMonth,"
            StrInsert = StrInsert & Val(TotDays) & ","
            StrColumn = StrColumn & "LeaveSalary,"
            StrInsert = StrInsert & Format(Val(TxtLeaveSalary.Text), "0.00") & ","


            StrColumn = StrColumn & "Active,"
            StrInsert = StrInsert & "'Y',"
            StrColumn = StrColumn & "UpStaff,"
            StrInsert = StrInsert & Val(upstaff) & ","
            StrColumn = StrColumn & "updated,"
            ' updated is the current date as dd/MMM/yyyy text, and uptime is hour:minute:second
            ' without zero padding, so 9:05:07 is written as 9:5:7.
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"


            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "FromDate,"
            StrInsert = StrInsert & "'" & Format(Me.DtpSalaryFrDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "ToDate,"
            StrInsert = StrInsert & "'" & Format(Me.DtpSalaryToDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "CusCode,"
            StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            ' BillDate is added only when the transaction date picker is checked; the column and
            ' its value are appended together so the two lists stay aligned.
            If (Me.DtpTranDate).Checked() Then
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            End If

            StrColumn = StrColumn & "BillNo,"
            ' The bill number joins SAL, the cash counter code as text, SPNO, a dash, YearControl
            ' and the numeric branch code. Example: counter 2, SPNO 42, YearControl X and branch 3
            ' give SAL242-X3. The same expression is repeated for every Collection row of this
            ' save, so they all carry the same BillNo.
            StrInsert = StrInsert & "'" & "SAL" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(SPNO) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & RefNo & ","

            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & Val(SPNO) & ","

            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YearControl & "',"

            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'" & "SALARY TRANS" & "',"
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"

            StrColumn = StrColumn & "CashCounterCode,"
            ' CashCounterCode keeps the counter code as quoted text, while Branch and ProjectCode
            ' go through Val and are stored as numbers, 0 when nothing is picked.
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "ProjectCode"
            StrInsert = StrInsert & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & ""

            ' The SalaryTran row goes into the database named by MainCon, but through BcontrolCmd
            ' on TranCon under TRANS, so it commits or rolls back with the Collection and
            ' OutStanding rows.
            BcontrolCmd.CommandText = "insert into " & MainCon.Database & "..SalaryTran(" & StrColumn & ") values (" & StrInsert & ")"
            BcontrolCmd.ExecuteNonQuery()
            '****************************************************
            'Insert for Collection
            '****************************************************
            StrColumn = "CusCode,"
            ' The first Collection row posts to the SALARYCODE account. StrInsert starts with the
            ' bare code, and the next value is prefixed with a comma instead.
            StrInsert = salarycode ''sal in debit
            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & ",'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            If (Me.DtpTranDate).Checked() Then
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            End If

            StrColumn = StrColumn & "BillNo,"
            StrInsert = StrInsert & "'" & "SAL" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(SPNO) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

            StrColumn = StrColumn & "Pieces,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Weight,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "LessWeight,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "NetWeight,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "PureWeight,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Amount,"
            ' Amount is the absolute value of Balance plus Credit, and RecIss carries the sign: a
            ' positive sum writes 'I', and zero or a negative sum writes 'R'. Balance 9000 with
            ' Credit 1000 gives 10000.00 and 'I'; Balance -500 with Credit 200 gives 300.00 and
            ' 'R'.
            If Val(TxtBalance.Text) + Val(TxtCredit.Text) > 0 Then
                StrInsert = StrInsert & Format(Val(TxtBalance.Text) + Val(TxtCredit.Text), "0.00") & ","
            Else
                StrInsert = StrInsert & Format((Val(TxtBalance.Text) + Val(TxtCredit.Text)) * -1, "0.00") & ","
            End If

            StrColumn = StrColumn & "flag,"
            StrInsert = StrInsert & "'SA',"

            StrColumn = StrColumn & "TCusCode,"
            StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & RefNo & ","

            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & SPNO & ","

            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YearControl & "',"

            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "'" & "SALARY ADJT" & "',"
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"


            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & Val(upstaff) & ","

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"


            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"

            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'" & "SALARY TRANS" & "',"

            StrColumn = StrColumn & "ProjectCode,"
            StrInsert = StrInsert & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "RecIss"
            If Val(TxtBalance.Text) + Val(TxtCredit.Text) > 0 Then
                StrInsert = StrInsert & "'I'"
            Else
                StrInsert = StrInsert & "'R'"
            End If
            MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()


            StrColumn = "CusCode,"
            ' The second Collection row posts TxtBalance alone to the cash account chosen above,
            ' under the same BillNo, RefNo and SPNO.
            StrInsert = CashAcCode ''cash in credit
            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & ",'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            If (Me.DtpTranDate).Checked() Then
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            End If

            StrColumn = StrColumn & "BillNo,"
            StrInsert = StrInsert & "'" & "SAL" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(SPNO) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

            StrColumn = StrColumn & "Pieces,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Weight,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "LessWeight,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "NetWeight,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "PureWeight,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Amount,"
            ' Amount is the absolute value of TxtBalance, and RecIss is set the opposite way to
            ' the salary row: 'R' when the balance is positive, 'I' otherwise. With Balance 9000
            ' and Credit 1000 this row is 9000.00 'R', against the salary row's 10000.00 'I'.
            If Val(TxtBalance.Text) > 0 Then
                StrInsert = StrInsert & Format(Val(TxtBalance.Text), "0.00") & ","
            Else
                StrInsert = StrInsert & Format(Val(TxtBalance.Text) * -1, "0.00") & ","
            End If

            StrColumn = StrColumn & "flag,"
            StrInsert = StrInsert & "'C',"

            StrColumn = StrColumn & "TCusCode,"
            StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & RefNo & ","

            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & SPNO & ","

            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YearControl & "',"

            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "'" & "SALARY ADJT" & "',"
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"


            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"


            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & Val(upstaff) & ","

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"


            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"

            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'" & "SALARY TRANS" & "',"

            StrColumn = StrColumn & "ProjectCode,"
            StrInsert = StrInsert & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "RecIss"
            If Val(TxtBalance.Text) > 0 Then
                StrInsert = StrInsert & "'R'"
            Else
                StrInsert = StrInsert & "'I'"
            End If
            MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()

            '******************************************************
            'OUTSTNDING
            '******************************************************
            TpOnCus = Val(TxtTotal.Text)
            ' Each grid index from 1 to Rows.Count - 1 with a nonzero value at Item(i, 6) produces
            ' one OutStanding row and one Collection row. Index 0 is never read and zero lines are
            ' skipped. i is reused here after the lock wait has finished with it.
            With Msf
                For i = 1 To .Rows.Count - 1
                    If Val(.Item(i, 6)) <> 0 Then
                        StrColumn = "CusCode,"
                        StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "AgainstCusCode,"
                        ' The grid supplies AgainstCusCode from Item(i, 8), BillDate from Item(i,
                        ' 0), BillNo from Item(i, 7) and ProjectCode from Item(i, 9); Item(i, 6)
                        ' gives the amount and its sign.
                        StrInsert = StrInsert & Val(.Item(i, 8)) & ","
                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & "'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillDate,"
                        ' The grid's bill date is stored as trimmed text with quotes doubled, not
                        ' reformatted as dd/MMM/yyyy like the other dates.
                        StrInsert = StrInsert & "'" & Replace(Trim(.Item(i, 0)), "'", "''") & "',"

                        StrColumn = StrColumn & "DueDate,"
                        StrInsert = StrInsert & "'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Item(i, 7)), "'", "''") & "',"
                        StrColumn = StrColumn & "Amount,"
                        ' Amount is stored unsigned and the sign goes to RecIss below, 'R' for a
                        ' positive value and 'I' otherwise; -250 is written as 250.00 with 'I'.
                        If Val(Trim(.Item(i, 6))) > 0 Then
                            StrInsert = StrInsert & Format(Val(Trim(.Item(i, 6))), "0.00") & ","
                        Else
                            StrInsert = StrInsert & Format(Val(Trim(.Item(i, 6))) * -1, "0.00") & ","
                        End If


                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & RefNo & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & Val(SPNO) & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & YearControl & "',"

                        StrColumn = StrColumn & "Remarks,"
                        StrInsert = StrInsert & "'" & "SALARY ADJT" & "',"
                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & Node_Id & "',"


                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","


                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & Val(.Item(i, 9)) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & Val(upstaff) & ","

                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"
                        ' RecPay is 'R' for every line whatever its sign; only RecIss follows the
                        ' sign.
                        StrColumn = StrColumn & "RecPay,"
                        StrInsert = StrInsert & "'R',"

                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'" & "SALARY TRANS" & "',"

                        StrColumn = StrColumn & "RecIss"
                        If Val(.Item(i, 6)) > 0 Then
                            StrInsert = StrInsert & "'R'"
                        Else
                            StrInsert = StrInsert & "'I'"
                        End If
                        MainForm.StrSqlT.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()
                        StrColumn = "CusCode,"
                        ' The matching Collection row posts to the line's own code from Item(i,
                        ' 8), or to the CREDITCODE account when that is zero. It repeats the
                        ' OutStanding row's amount and RecIss, but uses flag 'CR' and this save's
                        ' SAL bill number instead of the line's.
                        If Val(.Item(i, 8)) = 0 Then
                            StrInsert = creditcode
                        Else
                            StrInsert = Val(.Item(i, 8))
                        End If

                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                        If (Me.DtpTranDate).Checked() Then
                            StrColumn = StrColumn & "BillDate,"
                            StrInsert = StrInsert & "'" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                        End If

                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "'" & "SAL" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(SPNO) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & 0 & ","

                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & 0 & ","

                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & 0 & ","

                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & 0 & ","

                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & 0 & ","

                        StrColumn = StrColumn & "Amount,"
                        If Val(Trim(.Item(i, 6))) > 0 Then
                            StrInsert = StrInsert & Format(Val(Trim(.Item(i, 6))), "0.00") & ","
                        Else
                            StrInsert = StrInsert & Format(Val(Trim(.Item(i, 6))) * -1, "0.00") & ","
                        End If
                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'CR',"

                        StrColumn = StrColumn & "TCusCode,"
                        StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & RefNo & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & SPNO & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & YearControl & "',"

                        StrColumn = StrColumn & "Remarks,"
                        StrInsert = StrInsert & "'" & "SALARY ADJT" & "',"
                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & Node_Id & "',"


                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & Val(upstaff) & ","

                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"


                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"

                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'" & "SALARY TRANS" & "',"

                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & Val(.Item(i, 9)) & ","

                        StrColumn = StrColumn & "RecIss"
                        If Val(.Item(i, 6)) > 0 Then
                            StrInsert = StrInsert & "'R'"
                        Else
                            StrInsert = StrInsert & "'I'"
                        End If

                        MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()

                    End If
                Next
            End With

            ' The reset is part of TRANS, so it takes effect only with the commit at L4, and a
            ' rollback leaves BControl as it was before this save.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
            GoTo L4
' TRANS.Connection is tested because a committed or rolled-back SqlTransaction no longer has a
' connection. If TRANS still refers to an earlier, finished transaction, the rollback is skipped.
ERR1:
            ' Yes rolls back when the transaction was open and retries the whole save from L5. No
            ' rolls back in the same way and leaves.
            If Trim(Err.Description) <> "" Then
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                    Err.Description = ""
                    If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then
                        TRANS.Rollback()
                    End If
                    Err.Description = ""
                    Resume L5
                Else
                    Err.Description = ""
                    If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                    CmdSave.Enabled = True
                    Exit Sub
                End If
            End If
' SPNO is shown to the user as the receipt number, and the summary file is written only after
' TRANS has committed.
L4:
            TRANS.Commit()
            MsgBox("ReceiptNo : " & SPNO, MsgBoxStyle.ApplicationModal + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "S.Solsatro")

            ' Opening SupSalPrint.txt in SKCurDir for output replaces whatever an earlier save
            ' wrote there. Its BillDate line holds the salary From date, while the transaction
            ' date has its own TRANDATE line.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
            PrintLine(1, "CusCode" & Space(4) & ":" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))))
            PrintLine(1, "Oper_Code" & Space(4) & ":" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))))
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearControl))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(Me.DtpSalaryFrDate.Value, "dd/MMM/yyyy"))
            PrintLine(1, "TRANDATE" & Space(4) & ":" & Format(Me.DtpTranDate.Value, "dd/MMM/yyyy"))
            FileClose(1)

            ' The summary file is already written and closed when printing is offered; cls and
            ' CmdAdd_Click follow whether or not SalPrint runs.
            If MsgBox("Do You Want Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                SalPrint()
            End If
            cls()
            CmdAdd_Click(CmdAdd, SKClick)
        Else
            ' Reached when the user answers No, or when EntMode is neither 1 nor 2, before
            ' anything has been read, locked or written.
            MsgBox("No Record Save")
            CmdSave.Focus()
        End If
    End Sub

#End Region

End Class
