' Saves the customer form to the database, either inserting a new customer when ad is 1 or
' updating the customer keyed by Ecuscode when ad is 2, after a Yes/No confirmation. Each branch
' builds its SQL as strings. Free-text field values go in as SqlParameter placeholders through
' AddSqlParam, while flags, numbers and timestamps are written inline. An insert reserves the next
' customer code from the Code table, skips codes already present in Customer, then writes the
' Customer row and one CustomerDetails row per non-blank ChildBirth list row in a single
' transaction on MainCon. An edit updates the Customer row, flags its existing CustomerDetails
' rows with De='Y' and inserts the current list rows again. Errors jump through On Error to a
' label that rolls back or commits, and after an insert ReturnSet decides which screen flag is
' raised next.
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class frmCustomerForm
    Inherits System.Windows.Forms.Form
    Private Function AddSqlParam(ByVal Params As List(Of SqlParameter), ByVal Value As String) As String
        Dim ParamName As String = "@p" & Params.Count
        Params.Add(New SqlParameter(ParamName, If(Value, "")))
        Return ParamName
    End Function

    Private Sub Save()
        ' ReturnText is reset so a caller reading it afterwards sees only the code produced by
        ' this save.
        ReturnText = 0
        ' An ad value of 1 is the add mode and asks for confirmation before inserting.
        If ad = 1 Then
            SkCon = MsgBox("Do You Want Add Record", vbQuestion + vbYesNo, "Lantalor Question?")
        End If
        If ad = 2 Then
            ' Editing needs the SK6 right for the current user code; without it the method returns
            ' before any prompt or database work.
            If SKAccess("SK6", Val(UserCode)) = False Then
                MsgBox("Access Not Allow")
                Exit Sub
            End If
            SkCon = MsgBox("Do You Want Edit Record", vbQuestion + vbYesNo, "Lantalor Question?")
        End If
        ' Only a Yes answer reaches the database; answering No leaves everything unchanged.
        If SkCon = vbYes Then
            Dim RsDE As SqlDataReader
            If ad = 1 Then
                Dim SaveParams As New List(Of SqlParameter)
                ' StrColumn and StrInsert grow in step: each column name appended here is matched
                ' by one value appended to StrInsert in the same position, so a field added or
                ' removed must change both strings.
                StrColumn = "cusname,"
                ' UCase(Trim(...)) stores most text fields in upper case; salutation and email
                ' keep the case the user typed.
                StrInsert = AddSqlParam(SaveParams, UCase(Trim(TxtName.Text))) & ","
                StrColumn = StrColumn & "Salutation,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, Trim(CboSalutation.Text)) & ","

                StrColumn = StrColumn & "sof,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(TxtSo.Text))) & ","

                StrColumn = StrColumn & "cof,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(TxtCo.Text))) & ","

                StrColumn = StrColumn & "doorno,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(TxtDoorNo.Text))) & ","

                StrColumn = StrColumn & "add1,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(TxtAddress1.Text))) & ","

                StrColumn = StrColumn & "add2,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(TxtAddress2.Text))) & ","

                StrColumn = StrColumn & "add3,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(TxtAddress3.Text))) & ","

                StrColumn = StrColumn & "area,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(CboArea.Text))) & ","

                StrColumn = StrColumn & "city,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(CboCity.Text))) & ","

                StrColumn = StrColumn & "State,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(CboState.Text))) & ","

                StrColumn = StrColumn & "pincode,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(TxtPincode.Text))) & ","

                StrColumn = StrColumn & "phone,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(TxtPhone.Text))) & ","

                StrColumn = StrColumn & "cell,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(TxtCellNo.Text))) & ","

                StrColumn = StrColumn & "email,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, Trim(TxtEmail.Text)) & ","

                StrColumn = StrColumn & "category,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(CboCategory.Text))) & ","

                StrColumn = StrColumn & "Religion,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(CboReligion.Text))) & ","

                StrColumn = StrColumn & "AgentCode,"
                ' The agent combo text carries a code after a backtick. Mid starts one past the
                ' backtick and Val turns the rest into a number written inline, so "RAJ`12" gives
                ' InStr 4, Mid from 5 yields "12", and Val gives 12. Without a backtick, InStr is
                ' 0, Mid reads from the start, and a leading letter makes Val return 0.
                StrInsert = StrInsert & Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) & ","

                StrColumn = StrColumn & "AreaCode,"
                ' AreaCode uses the same backtick split but keeps the result as text and sends it
                ' as a parameter.
                StrInsert = StrInsert & AddSqlParam(SaveParams, Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "baddebts,"
                StrInsert = StrInsert & "'" & IIf(chkBadDebts.Checked = True, "Y", "N") & "',"

                StrColumn = StrColumn & "baddebtsReason,"
                ' The reason is asked for through an InputBox only when the bad-debt box is
                ' checked; otherwise an empty literal is stored.
                If chkBadDebts.Checked = True Then
                    StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(InputBox("Enter Your BadDebts Reaason", "S.Solsatro")))) & ","
                Else
                    StrInsert = StrInsert & "'',"
                End If

                StrColumn = StrColumn & "updated,"
                ' The "dd/MMM/yyyy" format writes the day, the abbreviated month name of the
                ' current culture and a four-digit year as quoted text.
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","

                StrColumn = StrColumn & "uptime,"
                ' The time is joined from unpadded parts, so 9:05:07 is written as "9:5:7".
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "PanNo,"
                StrInsert = StrInsert & AddSqlParam(SaveParams, UCase(Trim(TxtPanNo.Text))) & ","

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "sms,"
                If chkSms.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If

                StrColumn = StrColumn & "CreditAllow,"
                ' CreditDays appears only when credit is allowed, and its column and value are
                ' appended together. Val of a blank or cancelled InputBox gives 0.
                If ChkCredit.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                    StrColumn = StrColumn & "CreditDays,"
                    StrInsert = StrInsert & Val(InputBox("Credit Days", "S.Solsatro")) & ","
                Else
                    StrInsert = StrInsert & "'N',"
                End If

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(DefaultBranch) _
                    & ","

                StrColumn = StrColumn & "WholeSaleRate,"
                StrInsert = StrInsert & Val(Trim(Mid(cbowholesalerate.Text, InStr(Trim(cbowholesalerate.Text), "`") + 1))) _
                            & ","

                ' Cuscode goes last and has no trailing comma because its value is appended only
                ' after the code is reserved inside the transaction.
                StrColumn = StrColumn & "Cuscode"
                ' From here on, any runtime error jumps to ERR0, where Err.Description decides
                ' between rollback and commit.
                On Error GoTo ERR0
                TRANS = Nothing
                Dim cmd As New SqlCommand("Select * from code", MainCon)

                ' The counter is read before the transaction starts. cuscode becomes the stored
                ' value plus 1, so 41 gives 42, or 1 when Code has no row or an empty value. The
                ' reader is closed before BeginTransaction runs on the same connection.
                RsDE = SKDATA("select * from code", MainCon)
                cuscode = 1
                If RsDE.Read Then
                    cuscode = If(RsDE!cuscode & "" = "", 1, RsDE!cuscode + 1)
                End If
                If RsDE.IsClosed = False Then RsDE.Close()
                TRANS = MainCon.BeginTransaction()

                cmd.Transaction = TRANS
                ' The counter is bumped inside the transaction, so a rollback also undoes it.
                cmd.CommandText = "Update Code set cuscode=cuscode+1"
                cmd.ExecuteNonQuery()
100:            RsDE = SKDATA("Select * from " & MAINDB & ".Dbo.Customer with (nolock) where CusCode=" & cuscode & "", TranCon)
                ' When Customer already holds a row with this code (looked up through TranCon
                ' without locks), the code is raised and the lookup repeats through GoTo 100 until
                ' a free code is found. For example, if 42 and 43 exist, the result is 44.
                If RsDE.Read Then
                    cuscode = cuscode + 1
                    GoTo 100
                End If
                If RsDE.IsClosed = False Then RsDE.Close()

                ' The counter is overwritten with the chosen free code, so the next save starts
                ' one above it (44 is stored, so the next try is 45).
                cmd.CommandText = "Update Code set cuscode=" & cuscode & ""
                cmd.ExecuteNonQuery()

                ' The reserved code closes the value list, matching the Cuscode column that ends
                ' StrColumn.
                StrInsert = StrInsert & cuscode

                cmd.CommandText = "insert into Customer(" & StrColumn & ") " & _
                                  "values (" & _
                               StrInsert & ")"
                ' SaveParams is attached only now, once the command text holding its names is
                ' final; the two earlier updates ran on the same command without parameters.
                cmd.Parameters.AddRange(SaveParams.ToArray())
                cmd.ExecuteNonQuery()
                ' For these calling screens, the new code is handed back through ReturnText.
                If ReturnSet = "NEWSAVINGS" Or ReturnSet = "NEWLOAN" Or ReturnSet = "NEWDEPOSIT" Or ReturnSet = "TRAVELSBOOK" Or ReturnSet = "NEWFINANCE" Then
                    ReturnText = cuscode
                End If

                With ChildBirth
                    If .Items.Count > 0 Then
                        For l As Integer = 0 To .Items.Count - 1
                            ' A row whose sub-items 1 to 6 are all blank is skipped by GoTo 200 to
                            ' Next. The sub-items map as 1 name, 2 birth date, 3 person, 4 blood
                            ' group, 5 occupation and 6 wedding date.
                            If Trim(.Items(l).SubItems(1).Text) = "" And Trim(.Items(l).SubItems(2).Text) = "" And Trim(.Items(l).SubItems(3).Text) = "" And Trim(.Items(l).SubItems(4).Text) = "" And Trim(.Items(l).SubItems(5).Text) = "" And Trim(.Items(l).SubItems(6).Text) = "" Then GoTo 200
                            ' A fresh list for each row restarts the placeholder numbering at @p0
                            ' for that row's statement.
                            Dim DetailParams As New List(Of SqlParameter)
                            PStrColumn = "Cuscode,"
                            ' The customer code just reserved links each detail row to the new
                            ' Customer row.
                            PStrInsert = cuscode & ","

                            PStrColumn = PStrColumn & "Person,"
                            PStrInsert = PStrInsert & AddSqlParam(DetailParams, UCase(Trim(.Items(l).SubItems(3).Text))) & ","

                            PStrColumn = PStrColumn & "Personname,"
                            PStrInsert = PStrInsert & AddSqlParam(DetailParams, UCase(Trim(.Items(l).SubItems(1).Text))) & ","

                            PStrColumn = PStrColumn & "BloodGroup,"
                            PStrInsert = PStrInsert & AddSqlParam(DetailParams, UCase(Trim(.Items(l).SubItems(4).Text))) & ","

                            ' WeddingDate is added only when the text parses as a date, and it is
                            ' inlined as quoted text exactly as typed. Otherwise the column is
                            ' left out of the insert.
                            If Trim(.Items(l).SubItems(6).Text) <> "" And IsDate(Trim(.Items(l).SubItems(6).Text)) = True Then
                                PStrColumn = PStrColumn & "WeddingDate,"
                                PStrInsert = PStrInsert & "'" & Trim(.Items(l).SubItems(6).Text) & "',"
                            End If

                            ' DateOfBirth follows the same rule as the wedding date, using
                            ' sub-item 2.
                            If Trim(.Items(l).SubItems(2).Text) <> "" And IsDate(Trim(.Items(l).SubItems(2).Text)) = True Then
                                PStrColumn = PStrColumn & "DateOfBirth,"
                                PStrInsert = PStrInsert & "'" & Trim(.Items(l).SubItems(2).Text) & "',"
                            End If

                            PStrColumn = PStrColumn & "Occupation,"
                            PStrInsert = PStrInsert & AddSqlParam(DetailParams, UCase(Trim(.Items(l).SubItems(5).Text))) & ","

                            PStrColumn = PStrColumn & "updated,"
                            PStrInsert = PStrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                            PStrColumn = PStrColumn & "upstaff,"
                            PStrInsert = PStrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","

                            PStrColumn = PStrColumn & "uptime,"
                            PStrInsert = PStrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                            PStrColumn = PStrColumn & "edi,"
                            PStrInsert = PStrInsert & "'N',"

                            StrColumn = StrColumn & "Branch,"
                            StrInsert = StrInsert & Val(DefaultBranch) _
                                                   & ","

                            ' de is the last column with no trailing comma, which closes both
                            ' lists.
                            PStrColumn = PStrColumn & "de"
                            PStrInsert = PStrInsert & "'N'"

                            cmd.CommandText = "insert into CustomerDetails(" & PStrColumn & ") " & _
                              "values (" & _
                           PStrInsert & ")"
                            ' Clear drops the Customer insert's parameters, or the previous row's,
                            ' before this row binds its own, because each row's names start again
                            ' at @p0.
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddRange(DetailParams.ToArray())
                            cmd.ExecuteNonQuery()
200:                    Next
                    End If
                End With
' This label is reached both by an error jump and by falling through after normal completion, so a
' non-blank Err.Description is what marks a failure.
ERR0:

                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    ' Rollback runs only if a transaction was started; an error before
                    ' BeginTransaction leaves TRANS as Nothing.
                    If Not TRANS Is Nothing Then TRANS.Rollback()
                Else
                    ' Commit makes the counter updates, the Customer insert and every details
                    ' insert permanent together.
                    TRANS.Commit()
                    MsgBox("Saved Customer code " & cuscode, MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "S.Solsatro")
                End If
                CmdAdd.Focus()
                ' Each handled ReturnSet value clears itself, hides MainForm.Picture1, calls
                ' MainForm.VISIBLES, raises the flag for its screen and leaves the method.
                If ReturnSet = "NEWSAVINGS" Then
                    ReturnSet = "" : MainForm.Picture1.Visible = False : MainForm.VISIBLES()
                    VfrmNewSavings = True
                    If Val(ReturnText) > 0 Then
                    End If
                    Exit Sub
                End If
                If ReturnSet = "NEWLOAN" Then
                    ReturnSet = "" : MainForm.Picture1.Visible = False : MainForm.VISIBLES()
                    VfrmLoanNew = True
                    If Val(ReturnText) > 0 Then
                    End If
                    Exit Sub
                End If
                If ReturnSet = "NEWFINANCE" Then
                    ReturnSet = "" : MainForm.Picture1.Visible = False : MainForm.VISIBLES()
                    VFrmFinanceNewChit = True
                    If Val(ReturnText) > 0 Then
                    End If
                    Exit Sub
                End If
                If ReturnSet = "TRAVELSBOOK" Then
                    ReturnSet = "" : MainForm.Picture1.Visible = False : MainForm.VISIBLES()
                    VFrmTravelsOrder = True
                    If Val(ReturnText) > 0 Then
                    End If
                    Exit Sub
                End If

                If ReturnSet = "NEWDEPOSIT" Then
                    ReturnSet = "" : MainForm.Picture1.Visible = False : MainForm.VISIBLES()
                    ' For deposits, frmDEPARTMENT is shown only if its flag was not already set,
                    ' and the flag is set afterwards.
                    If VfrmDepositBook = False Then frmDEPARTMENT.Show()
                    VfrmDepositBook = True
                    If Val(ReturnText) > 0 Then
                    End If
                    Exit Sub
                End If
            ElseIf ad = 2 Then
                Dim SaveParams As New List(Of SqlParameter)
                ' In edit mode StrColumn holds a single SET list of "column=value" pairs, with
                ' parameters again named in the order they are added.
                StrColumn = "cusname=" & AddSqlParam(SaveParams, UCase(Trim(TxtName.Text))) & ","
                StrColumn = StrColumn & "Salutation=" & AddSqlParam(SaveParams, Trim(CboSalutation.Text)) & ","

                StrColumn = StrColumn & "sof=" & AddSqlParam(SaveParams, UCase(Trim(TxtSo.Text))) & ","

                StrColumn = StrColumn & "cof=" & AddSqlParam(SaveParams, UCase(Trim(TxtCo.Text))) & ","

                StrColumn = StrColumn & "doorno=" & AddSqlParam(SaveParams, UCase(Trim(TxtDoorNo.Text))) & ","

                StrColumn = StrColumn & "add1=" & AddSqlParam(SaveParams, UCase(Trim(TxtAddress1.Text))) & ","

                StrColumn = StrColumn & "add2=" & AddSqlParam(SaveParams, UCase(Trim(TxtAddress2.Text))) & ","

                StrColumn = StrColumn & "add3=" & AddSqlParam(SaveParams, UCase(Trim(TxtAddress3.Text))) & ","

                StrColumn = StrColumn & "area=" & AddSqlParam(SaveParams, UCase(Trim(CboArea.Text))) & ","

                StrColumn = StrColumn & "city=" & AddSqlParam(SaveParams, UCase(Trim(CboCity.Text))) & ","

                StrColumn = StrColumn & "State=" & AddSqlParam(SaveParams, UCase(Trim(CboState.Text))) & ","

                StrColumn = StrColumn & "pincode=" & AddSqlParam(SaveParams, UCase(Trim(TxtPincode.Text))) & ","

                StrColumn = StrColumn & "phone=" & AddSqlParam(SaveParams, UCase(Trim(TxtPhone.Text))) & ","

                StrColumn = StrColumn & "cell=" & AddSqlParam(SaveParams, UCase(Trim(TxtCellNo.Text))) & ","

                StrColumn = StrColumn & "email=" & AddSqlParam(SaveParams, Trim(TxtEmail.Text)) & ","

                StrColumn = StrColumn & "PanNo=" & AddSqlParam(SaveParams, UCase(Trim(TxtPanNo.Text))) & ","

                StrColumn = StrColumn & "category=" & AddSqlParam(SaveParams, UCase(Trim(CboCategory.Text))) & ","
                StrColumn = StrColumn & "religion=" & AddSqlParam(SaveParams, UCase(Trim(CboReligion.Text))) & ","
                StrColumn = StrColumn & "baddebts='" & IIf(chkBadDebts.Checked = True, "Y", "N") & "',"

                ' The AgentCode and AreaCode backtick splits match those used on insert: the agent
                ' code is numeric and inline, and the area code is text and sent as a parameter.
                StrColumn = StrColumn & "AgentCode=" & Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) & ","

                StrColumn = StrColumn & "AreaCode=" & AddSqlParam(SaveParams, Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1))) & ","


                ' The bad-debt reason is asked for again on every edit while the box is checked;
                ' unchecking it clears the stored reason.
                If chkBadDebts.Checked = True Then
                    StrColumn = StrColumn & "baddebtsReason=" & AddSqlParam(SaveParams, UCase(Trim(InputBox("Enter Your BadDebts Reaason", "S.Solsatro")))) & ","
                Else
                    StrColumn = StrColumn & "baddebtsReason='',"
                End If

                ' An edit stamps Edidated, editime and Edistaff, sets edi to 'Y' and blanks
                ' Transfered and BckUp.
                StrColumn = StrColumn & "Edidated='" & Now.ToString("dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "edi='Y',"
                StrColumn = StrColumn & "Transfered='',BckUp='',"
                StrColumn = StrColumn & "de='N',"

                StrColumn = StrColumn & "Edistaff="
                StrColumn = StrColumn & Val(Trim(frmRENVARA.lblusercode.Text)) & ","

                If chkSms.Checked = True Then
                    StrColumn = StrColumn & "sms='Y',"
                Else
                    StrColumn = StrColumn & "sms='N',"
                End If
                ' On edit, CreditDays is written only when credit is allowed; unchecking the box
                ' changes CreditAllow alone.
                If ChkCredit.Checked = True Then
                    StrColumn = StrColumn & "Creditallow='Y',"
                    StrColumn = StrColumn & "CreditDays=" & Val(InputBox("CreditDays", "S.Solsatro")) & ","

                Else
                    StrColumn = StrColumn & "CreditAllow='N',"
                End If

                ' The last pair has no trailing comma because the WHERE clause follows it.
                StrColumn = StrColumn & "WholeSaleRate=" & Val(Trim(Mid(cbowholesalerate.Text, InStr(Trim(cbowholesalerate.Text), "`") + 1)))

                ' Errors in the edit path jump to label 1, which applies the same
                ' rollback-or-commit rule as ERR0.
                On Error GoTo 1
                TRANS = Nothing
                Dim cmd As New SqlCommand("Select * from code", MainCon)

                RsDE = SKDATA("select * from code", MainCon)
11:
                If RsDE.IsClosed = False Then RsDE.Close()
                ' The update statements below all run inside this one transaction on MainCon.
                TRANS = MainCon.BeginTransaction()

                cmd.Transaction = TRANS
                ' Ecuscode selects the row to update and is written inline as a number.
                cmd.CommandText = "update Customer set " & StrColumn & " where cuscode=" & Ecuscode
                cmd.Parameters.AddRange(SaveParams.ToArray())
                cmd.ExecuteNonQuery()


                ' Every existing detail row for this customer is flagged De='Y' with DeDated,
                ' DeTime and DeStaff stamps rather than removed. The loop below then inserts the
                ' current list rows with de='N'.
                cmd.CommandText = "update CustomerDetails set De='Y',Transfered='',BckUp='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "'," & _
                              "DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & _
                               " where cuscode=" & Ecuscode

                cmd.ExecuteNonQuery()
                ' On edit, only these three calling screens get the code back.
                If ReturnSet = "NEWSAVINGS" Or ReturnSet = "NEWLOAN" Or ReturnSet = "NEWDEPOSIT" Then
                    ReturnText = Ecuscode

                End If

                With ChildBirth
                    If .Items.Count > 0 Then
                        For l As Integer = 0 To .Items.Count - 1
                            ' The same all-blank rule as on insert skips a row, here through GoTo
                            ' 3.
                            If Trim(.Items(l).SubItems(1).Text) = "" And Trim(.Items(l).SubItems(2).Text) = "" And Trim(.Items(l).SubItems(3).Text) = "" And Trim(.Items(l).SubItems(4).Text) = "" And Trim(.Items(l).SubItems(5).Text) = "" And Trim(.Items(l).SubItems(6).Text) = "" Then GoTo 3
                            Dim DetailParams As New List(Of SqlParameter)
                            PStrColumn = "Cuscode,"
                            ' Ecuscode keys the re-inserted detail rows to the edited customer.
                            PStrInsert = Ecuscode & ","

                            PStrColumn = PStrColumn & "Person,"
                            PStrInsert = PStrInsert & AddSqlParam(DetailParams, UCase(Trim(.Items(l).SubItems(3).Text))) & ","

                            PStrColumn = PStrColumn & "Personname,"
                            PStrInsert = PStrInsert & AddSqlParam(DetailParams, UCase(Trim(.Items(l).SubItems(1).Text))) & ","

                            PStrColumn = PStrColumn & "BloodGroup,"
                            PStrInsert = PStrInsert & AddSqlParam(DetailParams, UCase(Trim(.Items(l).SubItems(4).Text))) & ","

                            ' The wedding date and birth date use the same parse check as on
                            ' insert, and a date that does not parse leaves its column out.
                            If Trim(.Items(l).SubItems(6).Text) <> "" And IsDate(Trim(.Items(l).SubItems(6).Text)) = True Then
                                PStrColumn = PStrColumn & "WeddingDate,"
                                PStrInsert = PStrInsert & "'" & Trim(.Items(l).SubItems(6).Text) & "',"
                            End If

                            If Trim(.Items(l).SubItems(2).Text) <> "" And IsDate(Trim(.Items(l).SubItems(2).Text)) = True Then
                                PStrColumn = PStrColumn & "DateOfBirth,"
                                PStrInsert = PStrInsert & "'" & Trim(.Items(l).SubItems(2).Text) & "',"
                            End If

                            PStrColumn = PStrColumn & "Occupation,"
                            PStrInsert = PStrInsert & AddSqlParam(DetailParams, UCase(Trim(.Items(l).SubItems(5).Text))) & ","

                            PStrColumn = PStrColumn & "updated,"
                            PStrInsert = PStrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                            PStrColumn = PStrColumn & "upstaff,"
                            PStrInsert = PStrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","

                            PStrColumn = PStrColumn & "uptime,"
                            PStrInsert = PStrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                            PStrColumn = PStrColumn & "edi,"
                            PStrInsert = PStrInsert & "'N',"

                            StrColumn = StrColumn & "Branch,"
                            StrInsert = StrInsert & Val(EdiBranch) _
                                                   & ","

                            PStrColumn = PStrColumn & "de"
                            PStrInsert = PStrInsert & "'N'"

                            cmd.CommandText = "insert into CustomerDetails(" & PStrColumn & ") " & _
                              "values (" & _
                           PStrInsert & ")"
                            ' Clearing here removes the update's parameters, or the previous
                            ' row's, before this row's @p0 onwards are bound.
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddRange(DetailParams.ToArray())
                            cmd.ExecuteNonQuery()
3:                      Next
                    End If
                End With
1:
                ' As with ERR0, both an error jump and normal completion arrive here, and only
                ' Err.Description tells them apart.
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    If Not TRANS Is Nothing Then TRANS.Rollback()
                Else
                    TRANS.Commit()
                    MsgBox("Edit Sucess", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "S.Solsatro")
                End If
                ' Focus goes back to the Add button whether the edit committed or rolled back.
                CmdAdd.Focus()
            End If

        End If
    End Sub

End Class
