Partial Public Class FrmAcMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a '...' SQL literal. For example, A'B
    ''' becomes A''B. Every text value below passes through this before it is concatenated.
    ''' </summary>
    Private Function SqlText(ByVal Value As String) As String
        ' Only the single quote is changed. Every other character, including % and _, passes
        ' through as it is, so inside a LIKE pattern those would still act as wildcards.
        Return Replace(Value, "'", "''")
    End Function

    ''' <summary>
    ''' Saves the account shown on the form. When ad is 1 (or 0) it adds a new account under a fresh
    ''' customer code. When ad is 2 it edits the account with code Ecuscode. Customer and link rows
    ''' go through SkTran1 on the MainStr database, and AcHeadMaster and OpeningBal rows through
    ''' SkTran2 on the TranStr database.
    ''' </summary>
    Private Sub Save()
        ' ProjectC is cleared first so that the project loops below pick up the first ticked
        ' project of this save, not a value left from an earlier one.
        ProjectC = 0
        ' These four fields are compulsory only for these three company codes. Any other company
        ' can save with them blank.
        If UCase(Trim(conset.compcode)) = "SRR80" Or UCase(Trim(conset.compcode)) = "SRR81" Or UCase(Trim(conset.compcode)) = "SRR82" Then
            ' These checks run in order: address, area, city, cell. The first blank one shows its
            ' message, moves focus to that control and leaves Save, so one attempt reports at most
            ' one missing field and nothing has been written yet.
            If Trim(TxtAddress1.Text) = "" Then
                MsgBox("Invalid Address")
                TxtAddress1.Focus()
                Exit Sub
            End If


            ' A blank area stops the save here even when the address was filled in.
            If Trim(CboArea.Text) = "" Then
                MsgBox("Invalid Area")
                CboArea.Focus()
                Exit Sub
            End If

            If Trim(CboCity.Text) = "" Then
                MsgBox("Invalid City")
                CboCity.Focus()
                Exit Sub
            End If


            ' The cell number is the last compulsory field for these codes. Phone is not checked,
            ' so an account with only a landline is refused.
            If Trim(TxtCellNo.Text) = "" Then
                MsgBox("Invalid Cell")
                TxtCellNo.Focus()
                Exit Sub
            End If

        End If

        ' An ad of 0 is treated as an add, so the add branch is the default.
        If ad = 0 Then ad = 1
        ' The Yes or No answer lands in SkCon, and the test below reads it. Add and edit ask
        ' different questions but lead to the same test.
        If ad = 1 Then
            SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        End If
        If ad = 2 Then
            SkCon = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        End If

        ' 6 is the Yes answer of MsgBox. On No, nothing is written.
        If SkCon = MsgBoxResult.Yes Then
            ' Two connections and two transactions are declared because Customer and the link
            ' tables are written on the MainStr database, while AcHeadMaster and OpeningBal are
            ' written on the TranStr database. A SqlTransaction covers only its own connection, so
            ' each database needs its own.
            Dim SkCon1 As SqlClient.SqlConnection
            Dim SkTran1 As SqlClient.SqlTransaction
            Dim SkDtR, SkDtR1 As SqlClient.SqlDataReader
            Dim SkCmd1, SkCmd2 As SqlClient.SqlCommand
            Dim SkCon2 As SqlClient.SqlConnection
            Dim SkTran2 As SqlClient.SqlTransaction
            Dim SkDtR2 As SqlClient.SqlDataReader
            ' Add path. StrColumn and StrInsert are built in step: each column name is matched by
            ' exactly one value in the same position. Adding, removing or reordering one without
            ' the other shifts every later value into the wrong column.
            If ad = 1 Then
                ' RowNo is the loop index for the bank grid and for the project and branch lists
                ' below.
                Dim RowNo As Integer
                ' The first pair starts both strings afresh, so nothing is left over from an
                ' earlier save. Every later pair adds a trailing comma, except the closing Cuscode
                ' pair.
                StrColumn = "cusname,"
                ' UCase runs before SqlText, so a name typed as o'neil is stored as 'O''NEIL',.
                StrInsert = "'" & SqlText(UCase(Trim(TxtName.Text))) & "',"
                StrColumn = StrColumn & "Salutation,"
                StrInsert = StrInsert & "'" + SqlText(Trim(CboSalutation.Text)) + "',"
                StrColumn = StrColumn & "cof,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtCo.Text))) & "',"
                StrColumn = StrColumn & "NameT,"
                ' The N prefix makes this a Unicode literal, so the Tamil text keeps its
                ' characters. Unlike most fields it is not upper-cased, and neither are the
                ' salutation and email.
                StrInsert = StrInsert & "N'" + SqlText(Trim(TxtTamilName.Text)) + "',"

                StrColumn = StrColumn & "doorno,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtDoorNo.Text))) & "',"

                StrColumn = StrColumn & "add1,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtAddress1.Text))) & "',"

                StrColumn = StrColumn & "add2,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtAddress2.Text))) & "',"

                StrColumn = StrColumn & "add3,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtAddress3.Text))) & "',"

                StrColumn = StrColumn & "area,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(CboArea.Text))) & "',"

                StrColumn = StrColumn & "city,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(CboCity.Text))) & "',"

                StrColumn = StrColumn & "State,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(CboState.Text))) & "',"

                StrColumn = StrColumn & "pincode,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtPincode.Text))) & "',"

                StrColumn = StrColumn & "phone,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtPhone.Text))) & "',"

                StrColumn = StrColumn & "cell,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtCellNo.Text))) & "',"

                StrColumn = StrColumn & "CusOrder,"
                ' Val gives 0 for blank or non-numeric text, so numeric columns never receive an
                ' empty value.
                StrInsert = StrInsert & Val(Trim(TxtAreaOrder.Text)) & ","

                StrColumn = StrColumn & "ContactPerson,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtContactPerson.Text))) & "',"

                StrColumn = StrColumn & "ContactPersoncell,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtContactNo.Text))) & "',"

                StrColumn = StrColumn & "email,"
                StrInsert = StrInsert & "'" + SqlText(Trim(TxtEmail.Text)) + "',"

                StrColumn = StrColumn & "category,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(CboCategory.Text))) & "',"

                StrColumn = StrColumn & "baddebts,"
                ' The check box is written as 'Y' or 'N' and never as blank. AcHeadMaster gets the
                ' same flag again further down.
                StrInsert = StrInsert & "'" & IIf(chkBadDebts.Checked, "Y", "N") & "',"

                StrColumn = StrColumn & "CreditDays,"
                ' Val skips spaces by itself, so this field needs no Trim. A value of "30 days"
                ' gives 30.
                StrInsert = StrInsert & Val(TxtCreditDays.Text) & ","

                StrColumn = StrColumn & "ITCPer,"
                StrInsert = StrInsert & Val(TxtITCPercentage.Text) & ","
                ' Both branches add the same ITC column, so the column count is the same either
                ' way and only the value changes.
                If ChkITC.Checked = True Then
                    StrColumn = StrColumn & "ITC,"
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrColumn = StrColumn & "ITC,"
                    StrInsert = StrInsert & "'N',"
                End If

                StrColumn = StrColumn & "CreditAmtLimit,"
                StrInsert = StrInsert & Val(TxtCreditAmtLimit.Text) & ","

                StrColumn = StrColumn & "updated,"
                ' The date is sent as text with the month as an abbreviated name, so day and month
                ' cannot be read the wrong way round.
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                ' The user code comes from frmRENVARA's label. If that label holds no number, 0 is
                ' stored as the staff code.
                StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                ' The time parts are not zero-padded. For example, 9:05:07 is stored as '9:5:7'.
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "edi,"
                ' A new row starts with edi and de both 'N'. The edit path sets edi to 'Y' and the
                ' opening-balance rewrite sets de to 'Y'.
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "Accounts,"
                ' Accounts is always 'Y' on a new row, and the edit path sets it to 'Y' again.
                StrInsert = StrInsert & "'" & "Y" & "',"

                StrColumn = StrColumn & "AgentCode,"
                ' The combo text carries its code after a backtick, and Val reads the number that
                ' follows it. For example, "NAME`12" gives 12. With no backtick, InStr returns 0,
                ' so Val reads the whole text and gives 0 unless the text starts with digits.
                StrInsert = StrInsert & Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) & ","

                StrColumn = StrColumn & "AreaCode,"
                ' Unlike AgentCode, the area code is kept as quoted text and not passed through
                ' Val. For example, "NORTH`N01" gives 'N01'. With no backtick, the whole combo
                ' text is stored.
                StrInsert = StrInsert & "'" & SqlText(Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1))) & "',"

                StrColumn = StrColumn & "Branch,"
                ' The branch comes from conset.DefaultBranch and not from the branch list, which
                ' only feeds the link rows further down.
                StrInsert = StrInsert & Val(conset.DefaultBranch) & ","

                StrColumn = StrColumn & "PanNo,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtPanNo.Text))) & "',"
                StrColumn = StrColumn & "TinNo,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtTinNo.Text))) & "',"

                StrColumn = StrColumn & "ServiceTaxNo,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtServiceTaxNo.Text))) & "',"
                StrColumn = StrColumn & "CSTNo,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtCSTNo.Text))) & "',"
                StrColumn = StrColumn & "GSTNos,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtGSTNo.Text))) & "',"
                StrColumn = StrColumn & "AadharNo,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtAdharNo.Text))) & "',"
                StrColumn = StrColumn & "BankName,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(CboBank.Text))) & "',"
                StrColumn = StrColumn & "IFSCCode,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtIFSCCode.Text))) & "',"
                StrColumn = StrColumn & "BankAcNo,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtBankAcNo.Text))) & "',"
                ' Cuscode is the last column, and its value is appended only once the final code
                ' is known.
                StrColumn = StrColumn & "Cuscode"
                ' From here on, any run-time error skips the remaining statements and jumps to
                ' LAdd with Err filled in. That is how a failed insert reaches the rollback.
                On Error GoTo LAdd

                ' Reads the running counter from Code. A blank counter gives 1, and otherwise the
                ' next code is the stored value plus 1.
                SkDtR = conset.SKDATA("Select * from code", conset.MainCon)
                ' Starting at 1 covers an empty Code table. If Read returns no row, the first
                ' customer code is 1.
                cuscode = 1
                If SkDtR.Read Then
                    cuscode = IIf((SkDtR!cuscode & "") = "", 1, Val(SkDtR!cuscode & "") + 1)
                End If
                ' The reader is closed before other commands use the same connection. By default a
                ' SqlConnection allows only one open reader at a time.
                If SkDtR.IsClosed = False Then SkDtR.Close()

                ' These are new connections built from the connection strings. They are not the
                ' shared conset.MainCon, so their transactions do not touch reads made through
                ' that shared connection.
                SkCon1 = New SqlClient.SqlConnection(conset.MainStr)
                SkCon2 = New SqlClient.SqlConnection(conset.TranStr)
                SkCon1.Open()
                SkCon2.Open()
                ' The command created here is kept and reused for every later statement on SkCon1,
                ' with only its CommandText changed. Its first reader is closed at once so that
                ' the connection has no open reader when those statements run.
                SkCmd1 = New SqlClient.SqlCommand("Select * from sysobjects", SkCon1)
                SkDtR = SkCmd1.ExecuteReader
                If SkDtR.IsClosed = False Then SkDtR.Close()
                SkCmd2 = New SqlClient.SqlCommand("select * from sysobjects", SkCon2)
                SkDtR1 = SkCmd2.ExecuteReader
                If SkDtR1.IsClosed = False Then SkDtR1.Close()
                ' The counter update runs inside SkTran1, so the Code row stays locked until this
                ' save commits or rolls back.
                SkTran1 = SkCon1.BeginTransaction
                ' A command on a connection with a pending transaction must have that transaction
                ' set. Without this line, every later ExecuteNonQuery on SkCmd1 would throw.
                SkCmd1.Transaction = SkTran1
                ' For example, a stored counter of 40 becomes 41 here, matching the cuscode value
                ' read above.
                SkCmd1.CommandText = "Update Code set cuscode=cuscode+1"
                SkCmd1.ExecuteNonQuery()
                ' Steps past any code already present in Customer until a free one is found. For
                ' example, a counter of 40 gives 41. If 41 and 42 both exist, the code ends at 43
                ' and Code is set to 43.
                Do
                    ' This existence check reads through conset.MainCon with nolock, so it runs
                    ' outside SkTran1 and does not wait on rows that other sessions hold locked.
                    SkDtR = conset.SKDATA("Select * from Customer with (nolock) where CusCode=" & cuscode, conset.MainCon)
                    If SkDtR.Read Then
                        ' When a row is found, the reader is closed before the next pass opens a
                        ' new one. On the Exit Do path, it is closed after the loop.
                        SkDtR.Close()
                        cuscode = cuscode + 1
                    Else
                        Exit Do
                    End If
                Loop
                If SkDtR.IsClosed = False Then SkDtR.Close()
                ' Stores the code actually used, so the next save starts after it rather than
                ' after the counter value.
                SkCmd1.CommandText = "Update Code set cuscode=" & cuscode
                ' This second update overwrites the increment above with the code actually chosen.
                ' With 41 and 42 taken, Code ends at 43 and not at 41.
                SkCmd1.ExecuteNonQuery()


                ' This value fills the Cuscode column that was left last in StrColumn, so both
                ' lists now have the same length.
                StrInsert = StrInsert & cuscode
                ' The Customer insert runs under SkTran1. If anything later fails, it is rolled
                ' back together with the counter update.
                SkCmd1.CommandText = "insert into Customer(" & StrColumn & ") values (" & StrInsert & ")"
                SkCmd1.ExecuteNonQuery()

                ' The ledger row for the same code goes into AcHeadMaster on the TranStr database,
                ' under the second transaction.
                StrColumn = "AcGroup,"
                ' StrColumn and StrInsert are reused from scratch for AcHeadMaster. The Customer
                ' statement has already run, so its text is no longer needed.
                StrInsert = "'" & SqlText(UCase(Trim(CboGroup.Text))) & "',"

                StrColumn = StrColumn & "AcSubGroup,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(CboSubGroup.Text))) & "',"

                StrColumn = StrColumn & "AcSubLedGroup,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(CboSubLedger.Text))) & "',"

                StrColumn = StrColumn & "dealerseal,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtDealerSeal.Text))) & "',"

                StrColumn = StrColumn & "Purity,"
                ' A blank or zero purity is saved as 100.
                StrInsert = StrInsert & IIf(Val(TxtPurity.Text) = 0, "100", Val(TxtPurity.Text)) & ","

                StrColumn = StrColumn & "TnGSTNo,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtTnGstNo.Text))) & "',"

                StrColumn = StrColumn & "LicenceName1,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseName1.Text))) & "',"

                StrColumn = StrColumn & "LicenceName2,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseName2.Text))) & "',"

                StrColumn = StrColumn & "LicenceNo1,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseNo1.Text))) & "',"
                ' The expiry date column is included only when a licence number is given.
                ' Otherwise the column is left out of the insert entirely, so the table's own
                ' default applies. The same rule is used for licences 1 to 6.
                If Trim(TxtLicenseNo1.Text) <> "" Then
                    StrColumn = StrColumn & "LicenceNo1ExpDate,"
                    ' The expiry is written as day, abbreviated month name and four-digit year,
                    ' the same layout the updated column uses.
                    StrInsert = StrInsert & "'" & Format(DtpLicDate1.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "LicenceNo2,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseNo2.Text))) & "',"
                If Trim(TxtLicenseNo2.Text) <> "" Then
                    StrColumn = StrColumn & "LicenceNo2ExpDate,"
                    StrInsert = StrInsert & "'" & Format(DtpLicDate2.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "LicenceNo3,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseNo3.Text))) & "',"
                If Trim(TxtLicenseNo3.Text) <> "" Then
                    StrColumn = StrColumn & "LicenceNo3ExpDate,"
                    StrInsert = StrInsert & "'" & Format(DtpLicDate3.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "LicenceNo4,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseNo4.Text))) & "',"
                If Trim(TxtLicenseNo4.Text) <> "" Then
                    StrColumn = StrColumn & "LicenceNo4ExpDate,"
                    StrInsert = StrInsert & "'" & Format(DtpLicDate4.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "LicenceNo5,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseNo5.Text))) & "',"
                If Trim(TxtLicenseNo5.Text) <> "" Then
                    StrColumn = StrColumn & "LicenceNo5ExpDate,"
                    StrInsert = StrInsert & "'" & Format(DtpLicDate5.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "LicenceNo6,"
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseNo6.Text))) & "',"
                If Trim(TxtLicenseNo6.Text) <> "" Then
                    StrColumn = StrColumn & "LicenceNo6ExpDate,"
                    StrInsert = StrInsert & "'" & Format(DtpLicDate6.Value, "dd/MMM/yyyy") & "',"
                End If

                StrColumn = StrColumn & "LocalOutState,"
                ' LocalOutState stores the upper-cased combo text as it is.
                StrInsert = StrInsert & "'" & SqlText(UCase(Trim(CboLocal.Text))) & "',"

                StrColumn = StrColumn & "baddebts,"
                ' Bad debts is written to AcHeadMaster as well as Customer, from the same check
                ' box.
                StrInsert = StrInsert & "'" & IIf(chkBadDebts.Checked, "Y", "N") & "',"

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "Branch,"
                ' The ledger row takes the same default branch as the Customer row.
                StrInsert = StrInsert & Val(conset.DefaultBranch) & ","

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "Cuscode"
                ' The same cuscode goes into Customer and AcHeadMaster, and that shared code is
                ' what joins the two tables in the name search.
                StrInsert = StrInsert & cuscode

                ' SkTran2 starts only after the Customer insert has succeeded. From here on, both
                ' transactions are open and end together at the label below.
                SkTran2 = SkCon2.BeginTransaction
                ' SkCmd2 gets its transaction the same way SkCmd1 did. From this point, statements
                ' on SkCmd2 belong to SkTran2.
                SkCmd2.Transaction = SkTran2
                SkCmd2.CommandText = "insert into AcHeadMaster(" & StrColumn & ") values (" & StrInsert & ")"
                SkCmd2.ExecuteNonQuery()


                With MsfBankDetails
                    ' Row 0 is the grid header. A row is written only when column 1 (account
                    ' number) has text and column 4 is empty, and nothing is written while
                    ' ChkAllParty is ticked.
                    For RowNo = 1 To .Rows.Count - 1
                        If Not Trim("" & .Item(RowNo, 1)) = "" And Trim("" & .Item(RowNo, 4)) = "" And ChkAllParty.Checked = False Then
                            ' Each qualifying grid row becomes one LinkAcBankDetails row. Bank
                            ' name comes from column 0, account number from column 1 and IFSC from
                            ' column 2.
                            StrColumn = "Active,"
                            StrInsert = "'Y',"

                            StrColumn = StrColumn & "CusCode,"
                            ' Val turns the code into a number, so it is written unquoted.
                            StrInsert = StrInsert & Val(cuscode) & ","

                            StrColumn = StrColumn & "BankName,"
                            StrInsert = StrInsert & "'" & SqlText(UCase(Trim("" & .Item(RowNo, 0)))) & "',"
                            StrColumn = StrColumn & "IFSCCode,"
                            StrInsert = StrInsert & "'" & SqlText(UCase(Trim("" & .Item(RowNo, 2)))) & "',"

                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "upstaff,"
                            StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                            StrColumn = StrColumn & "BankAcNo"
                            StrInsert = StrInsert & "'" & SqlText(UCase(Trim("" & .Item(RowNo, 1)))) & "'"
                            ' Bank rows go through SkCmd1, so they sit on the MainStr database
                            ' inside SkTran1 with the Customer insert.
                            SkCmd1.CommandText = "insert into LinkAcBankDetails(" & StrColumn & ") values (" & StrInsert & ")"
                            SkCmd1.ExecuteNonQuery()
                        End If
                    Next
                End With
                With CboProject
                    ' Item 0 acts as "all". When it is ticked, every other item is linked. The
                    ' loop starts at 1 so that item 0 itself is never linked.
                    For RowNo = 1 To .Items.Count - 1
                        ' With item 0 ticked, every other item qualifies whether or not it is
                        ' ticked itself. With nothing ticked, no project link is written.
                        If CboProject.Items(RowNo).Checked = True Or CboProject.Items(0).Checked = True Then
                            ' ProjectC keeps the first linked project code. It becomes the
                            ' ProjectCode of the opening balance, or stays 0 when no project is
                            ' linked.
                            If Val(ProjectC) = 0 Then
                                ' The code is the number after the backtick in the item text. For
                                ' example, "GOLD`3" gives 3. Only the first qualifying item sets
                                ' ProjectC, because the test above fails once it is non-zero.
                                ProjectC = CInt(Val(Trim(Mid(Trim(.Items(RowNo).Text), InStr(Trim(.Items(RowNo).Text), "`") + 1))))
                            End If
                            StrColumn = "Active,"
                            StrInsert = "'Y',"

                            StrColumn = StrColumn & "CusCode,"
                            StrInsert = StrInsert & Val(cuscode) & ","

                            StrColumn = StrColumn & "Projectcode"
                            ' Appending "" turns the number into text for the value list. A
                            ' project item with no backtick gives 0 unless its text starts with
                            ' digits.
                            StrInsert = StrInsert & Val(Trim(Mid(Trim(.Items(RowNo).Text), InStr(Trim(.Items(RowNo).Text), "`") + 1))) & ""
                            ' Each project link is a separate LinkAcHead row under SkTran1. Three
                            ' ticked projects give three rows.
                            SkCmd1.CommandText = "insert into LinkAcHead(" & StrColumn & ") values (" & StrInsert & ")"
                            SkCmd1.ExecuteNonQuery()
                        End If
                    Next
                End With

                ' Branch links go to the same LinkAcHead table, with a Branch value in place of
                ' Projectcode. Item 0 again means "all".
                With LstBranch
                    For RowNo = 1 To .Items.Count - 1
                        ' The same "item 0 means all" rule applies as for projects. With only item
                        ' 0 ticked, every branch after it is linked.
                        If LstBranch.Items(RowNo).Checked = True Or LstBranch.Items(0).Checked = True Then
                            StrColumn = "Active,"
                            StrInsert = "'Y',"

                            StrColumn = StrColumn & "CusCode,"
                            StrInsert = StrInsert & Val(cuscode) & ","

                            StrColumn = StrColumn & "Branch"
                            ' For example, "MAIN`2" gives Branch 2. This value goes into the
                            ' Branch column, and Projectcode is left out of the insert.
                            StrInsert = StrInsert & Val(Trim(Mid(Trim(.Items(RowNo).Text), InStr(Trim(.Items(RowNo).Text), "`") + 1))) & ""
                            SkCmd1.CommandText = "insert into LinkAcHead(" & StrColumn & ") values (" & StrInsert & ")"
                            SkCmd1.ExecuteNonQuery()
                        End If
                    Next
                End With

                ' An opening balance is posted only for company SRR06, and only when the amount is
                ' above zero.
                If UCase(Trim(conset.compcode)) = "SRR06" And Val(TxtOpening.Text) > 0 Then
                    StrColumn = "CusCode,"
                    ' The order differs from the other inserts: CusCode comes first here, and the
                    ' list ends with de and not with Cuscode.
                    StrInsert = cuscode & ","

                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Purity,"
                    ' Formatted to two decimals. For example, 12.5 becomes 12.50.
                    StrInsert = StrInsert & Format(Val(TxtPurity.Text), "0.00") & ","

                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiaPieces,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiaWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'ACHEAD CREATION',"

                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "MakCharge,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Others,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Amount,"
                    ' For example, an opening amount of 1500 is written as 1500.00.
                    StrInsert = StrInsert & Format(Val(TxtOpening.Text), "0.00") & ","

                    StrColumn = StrColumn & "RecIss,"
                    ' CREDIT is stored as 'R'. Any other choice, including blank, is stored as
                    ' 'I'.
                    StrInsert = StrInsert & IIf(UCase(Trim(CboOpeningType.Text)) = "CREDIT", "'R',", "'I',")

                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "ConvertString,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(conset.DefaultBranch) & ","

                    StrColumn = StrColumn & "ProjectCode,"
                    ' ProjectC is 0 here when no project was ticked, because Save resets it before
                    ' anything else.
                    StrInsert = StrInsert & ProjectC & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "de"
                    StrInsert = StrInsert & "'N'"
                    ' The opening balance goes through SkCmd2, so it is inside SkTran2 on the
                    ' TranStr database with the AcHeadMaster row.
                    SkCmd2.CommandText = "insert into OpeningBal(" & StrColumn & ") values (" & StrInsert & ")"
                    SkCmd2.ExecuteNonQuery()
                End If
' Execution reaches this label in two ways: by running on from the last statement, or by the On
' Error jump. The Err test below tells them apart.
LAdd:
0:
                ' A non-empty Err.Description means a statement failed. Both transactions are then
                ' rolled back and no code is reported.
                If Trim(Err.Description) <> "" Then
                    ' The error text is shown before the rollback, so the user sees the failing
                    ' statement's message.
                    MsgBox(Err.Description)
                    ' A transaction variable is Nothing if the error came before its
                    ' BeginTransaction, and the check skips it in that case. SkTran2 is rolled
                    ' back first.
                    If Not SkTran2 Is Nothing Then SkTran2.Rollback()
                    If Not SkTran1 Is Nothing Then SkTran1.Rollback()

                Else
                    ' SkTran2 is committed before SkTran1.
                    SkTran2.Commit()
                    ' Each Commit covers only its own connection. The two databases are committed
                    ' one after the other, not as a single unit.
                    SkTran1.Commit()

                    ' ReturnText hands the new code back to the screen that opened this form.
                    conset.ReturnText = cuscode
                    ' The message shows the final code, which is the one written to Code, Customer
                    ' and AcHeadMaster.
                    MsgBox("Saved Customer Code " & cuscode, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "T.Prakash")
                End If
                ' The two save connections are closed whether the save succeeded or was rolled
                ' back.
                If Not SkCon1 Is Nothing Then SkCon1.Close()
                If Not SkCon2 Is Nothing Then SkCon2.Close()

                ' Focus goes back to the add button in both outcomes.
                CmdAdd.Focus()
                ' ReturnSet names the calling screen. It is cleared here, so the return to that
                ' screen happens only once.
                If conset.ReturnSet = "CASHCHEQUE" Then
                    conset.ReturnSet = ""
                    ' For a cash and cheque caller, the main form's Picture1 is hidden, VISIBLES
                    ' is called and conset.VFrmCashChequeReciptsPayments is set to True.
                    ' ReturnText still holds the new code for that screen to read.
                    MainForm.Picture1.Visible = False
                    MainForm.VISIBLES()
                    conset.VFrmCashChequeReciptsPayments = True
                    If Val(conset.ReturnText) > 0 Then

                    End If
                ElseIf conset.ReturnSet = "CHEQUE" Then
                    ' The cheque caller gets the same steps, with conset.VFrmChequeReciptsPayments
                    ' set in place of the cash and cheque flag.
                    conset.ReturnSet = ""
                    MainForm.Picture1.Visible = False
                    MainForm.VISIBLES()
                    conset.VFrmChequeReciptsPayments = True
                    If Val(conset.ReturnText) > 0 Then

                    End If
                ElseIf conset.ReturnSet = "TEXTILEBARCODE" Then

                End If

            ElseIf ad = 2 Then
                ' Edit path. The account keeps its code, Ecuscode.
                Dim SkUpCmd As New SqlClient.SqlCommandBuilder
                Dim SkAdp1 As New SqlClient.SqlDataAdapter
                Dim Sktbl2 As New DataTable
                Dim SkUpCon As New SqlClient.SqlConnection
                Dim RowNo As Integer
                ' HeadMainStr is a third connection string, used here only to read the branch
                ' list.
                SkUpCon.ConnectionString = conset.HeadMainStr
                ' The connection is opened before Fill. Fill leaves a connection it did not open
                ' still open, which is why it is closed by hand after the fill.
                SkUpCon.Open()
                Dim CmbColS As String = ""
                Sktbl2 = New DataTable
                SkAdp1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", SkUpCon)
                SkUpCmd = New SqlClient.SqlCommandBuilder(SkAdp1)
                SkAdp1.Fill(Sktbl2)
                SkUpCon.Close()
                ' R is the same form field the name search uses as its row index. Here it counts
                ' through the branch rows instead.
                R = 0
                ' Builds a clear for each branch column. For example, branch codes 1 and 3 give
                ' "BR1='',BR3=''," while a branch code of 0 is skipped. The same text is added to
                ' both the Customer and AcHeadMaster updates.
                Do While R < Sktbl2.Rows.Count
                    If Not Val("" & Sktbl2.Rows(R).Item("BranchCode") & "") = 0 Then CmbColS = CmbColS & "BR" & Val("" & Sktbl2.Rows(R).Item("BranchCode") & "") & "='',"
                    R = R + 1
                Loop

                ' On this path, StrColumn holds a SET list of column=value pairs rather than a
                ' column list, and StrInsert is not used for the Customer update.
                StrColumn = "cusname='" & SqlText(UCase(Trim(TxtName.Text))) & "',"
                StrColumn = StrColumn & "Salutation='" + SqlText(Trim(CboSalutation.Text)) + "',"
                StrColumn = StrColumn & "cof='" & SqlText(UCase(Trim(TxtCo.Text))) & "',"
                StrColumn = StrColumn & "NameT=N'" + SqlText(Trim(TxtTamilName.Text)) + "',"
                StrColumn = StrColumn & "doorno='" & SqlText(UCase(Trim(TxtDoorNo.Text))) & "',"
                StrColumn = StrColumn & "add1='" & SqlText(UCase(Trim(TxtAddress1.Text))) & "',"
                StrColumn = StrColumn & "add2='" & SqlText(UCase(Trim(TxtAddress2.Text))) & "',"
                StrColumn = StrColumn & "add3='" & SqlText(UCase(Trim(TxtAddress3.Text))) & "',"
                StrColumn = StrColumn & "area='" & SqlText(UCase(Trim(CboArea.Text))) & "',"
                StrColumn = StrColumn & "city='" & SqlText(UCase(Trim(CboCity.Text))) & "',"
                StrColumn = StrColumn & "State='" & SqlText(UCase(Trim(CboState.Text))) & "',"
                StrColumn = StrColumn & "pincode='" & SqlText(UCase(Trim(TxtPincode.Text))) & "',"
                StrColumn = StrColumn & "phone='" & SqlText(UCase(Trim(TxtPhone.Text))) & "',"
                StrColumn = StrColumn & "cell='" & SqlText(UCase(Trim(TxtCellNo.Text))) & "',"
                StrColumn = StrColumn & "CusOrder=" & Val(Trim(TxtAreaOrder.Text)) & ","
                StrColumn = StrColumn & "ContactPerson='" & SqlText(UCase(Trim(TxtContactPerson.Text))) & "',"
                StrColumn = StrColumn & "ContactPersonCell='" & SqlText(UCase(Trim(TxtContactNo.Text))) & "',"
                StrColumn = StrColumn & "email='" + SqlText(Trim(TxtEmail.Text)) + "',"
                ' Accounts is forced to 'Y' on every edit, as on add.
                StrColumn = StrColumn & "Accounts='Y',"

                StrColumn = StrColumn & "PanNo='" & SqlText(UCase(Trim(TxtPanNo.Text))) & "',"
                StrColumn = StrColumn & "TinNo='" & SqlText(UCase(Trim(TxtTinNo.Text))) & "',"
                StrColumn = StrColumn & "ServiceTaxNo='" & SqlText(UCase(Trim(TxtServiceTaxNo.Text))) & "',"
                StrColumn = StrColumn & "CSTNo='" & SqlText(UCase(Trim(TxtCSTNo.Text))) & "',"
                StrColumn = StrColumn & "GSTNos='" & SqlText(UCase(Trim(TxtGSTNo.Text))) & "',"
                StrColumn = StrColumn & "AadharNo='" & SqlText(UCase(Trim(TxtAdharNo.Text))) & "',"
                StrColumn = StrColumn & "category='" & SqlText(UCase(Trim(CboCategory.Text))) & "',"
                StrColumn = StrColumn & "BankName='" & SqlText(UCase(Trim(CboBank.Text))) & "',"
                StrColumn = StrColumn & "IFSCCode='" & SqlText(UCase(Trim(TxtIFSCCode.Text))) & "',"
                StrColumn = StrColumn & "BankAcNo='" & SqlText(UCase(Trim(TxtBankAcNo.Text))) & "',"

                ' The bad-debts flag is written on each edit, so clearing the box turns 'Y' back
                ' to 'N'.
                StrColumn = StrColumn & "baddebts='" & IIf(chkBadDebts.Checked, "Y", "N") & "',"
                ' The agent and area codes use the same backtick parsing as the add path.
                StrColumn = StrColumn & "AgentCode=" & Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) & ","
                StrColumn = StrColumn & "AreaCode='" & SqlText(Trim(Mid(CboAreaMaster.Text, InStr(Trim(CboAreaMaster.Text), "`") + 1))) & "',"

                ' Edit stamps go to Edidated, Edistaff and editime. The updated, upstaff and
                ' uptime values from creation are left as they were.
                StrColumn = StrColumn & "Edidated='" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Edistaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                StrColumn = StrColumn & "editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "CreditDays=" & Val(TxtCreditDays.Text) & ","

                StrColumn = StrColumn & "ITCPer=" & Val(TxtITCPercentage.Text) & ","
                If ChkITC.Checked = True Then
                    StrColumn = StrColumn & "ITC='Y',"
                Else
                    StrColumn = StrColumn & "ITC='N',"
                End If

                StrColumn = StrColumn & "CreditAmtLimit=" & Val(TxtCreditAmtLimit.Text) & ","

                ' edi is set to 'Y' to mark the row as edited. Transfered, BckUp and the BR
                ' columns are cleared along with it.
                StrColumn = StrColumn & "edi='Y',"
                StrColumn = StrColumn & "Transfered='',BckUp='',"
                ' Every BR entry ends with a comma, so the de='N' that follows closes the list
                ' correctly. When no branch has a non-zero code, CmbColS is empty and the list is
                ' still valid.
                StrColumn = StrColumn & CmbColS

                StrColumn = StrColumn & "de='N'"
                ' From here on, a run-time error jumps to L0, where both transactions are rolled
                ' back.
                On Error GoTo L0
                ' The name search leaves its reader open in MainForm.RSS, and it is closed here
                ' before more reads.
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                SkDtR = conset.SKDATA("Select * from code", conset.MainCon)
                If SkDtR.IsClosed = False Then SkDtR.Close()

                SkCon1 = New SqlClient.SqlConnection(conset.MainStr)
                SkCon2 = New SqlClient.SqlConnection(conset.TranStr)
                SkCon1.Open()
                SkCon2.Open()
                ' As on the add path, each command's first reader is closed at once, and the
                ' command is then reused with new CommandText for the statements below.
                SkCmd1 = New SqlClient.SqlCommand("Select * from sysobjects", SkCon1)
                SkDtR = SkCmd1.ExecuteReader
                If SkDtR.IsClosed = False Then SkDtR.Close()
                SkCmd2 = New SqlClient.SqlCommand("select * from sysobjects", SkCon2)
                SkDtR1 = SkCmd2.ExecuteReader
                If SkDtR1.IsClosed = False Then SkDtR1.Close()
                SkTran1 = SkCon1.BeginTransaction
                SkCmd1.Transaction = SkTran1
                ' Ecuscode is concatenated as it is. An Ecuscode that matches no row updates
                ' nothing and raises no error.
                SkCmd1.CommandText = "update Customer set " & StrColumn & " where cuscode=" & Ecuscode
                SkCmd1.ExecuteNonQuery()

                ' The ledger row is updated if it exists and inserted if it doesn't, so editing
                ' also creates a missing AcHeadMaster row. The existence check reads through
                ' conset.TranCon, outside SkTran2.
                SkDtR2 = conset.SKDATA("select * from acheadmaster where cuscode=" & Val(Ecuscode), conset.TranCon)
                On Error GoTo L0
                ' Read returns True when at least one ledger row exists for the code. That choice
                ' decides between update and insert.
                If SkDtR2.Read Then
                    ' The AcHeadMaster SET list carries only ledger, seal, purity and licence
                    ' fields. Address and contact fields stay on Customer.
                    StrColumn = "AcGroup='" & SqlText(UCase(Trim(CboGroup.Text))) & "',"
                    StrColumn = StrColumn & "AcSubGroup='" & SqlText(UCase(Trim(CboSubGroup.Text))) & "',"
                    StrColumn = StrColumn & "AcSubLedGroup='" & SqlText(UCase(Trim(CboSubLedger.Text))) & "',"
                    StrColumn = StrColumn & "DealerSeal='" & SqlText(UCase(Trim(TxtDealerSeal.Text))) & "',"
                    ' Zero purity becomes 100 here just as on insert, so a blank field never
                    ' stores 0.
                    StrColumn = StrColumn & "Purity=" & IIf(Val(TxtPurity.Text) = 0, "100", Val(TxtPurity.Text)) & ","
                    StrColumn = StrColumn & "TnGSTNo='" & SqlText(UCase(Trim(TxtTnGstNo.Text))) & "',"
                    StrColumn = StrColumn & "LicenceName1='" & SqlText(UCase(Trim(TxtLicenseName1.Text))) & "',"
                    StrColumn = StrColumn & "LicenceName2='" & SqlText(UCase(Trim(TxtLicenseName2.Text))) & "',"
                    StrColumn = StrColumn & "LicenceNo1='" & SqlText(UCase(Trim(TxtLicenseNo1.Text))) & "',"
                    ' On edit, a blank licence number sets its expiry date to NULL explicitly,
                    ' which clears any date stored earlier.
                    StrColumn = StrColumn & "LicenceNo1ExpDate="
                    If Trim(TxtLicenseNo1.Text) <> "" Then
                        StrColumn = StrColumn & "'" & Format(DtpLicDate1.Value, "dd/MMM/yyyy") & "',"
                    Else
                        StrColumn = StrColumn & "Null,"
                    End If

                    StrColumn = StrColumn & "LicenceNo2='" & SqlText(UCase(Trim(TxtLicenseNo2.Text))) & "',"
                    StrColumn = StrColumn & "LicenceNo2ExpDate="
                    If Trim(TxtLicenseNo2.Text) <> "" Then
                        StrColumn = StrColumn & "'" & Format(DtpLicDate2.Value, "dd/MMM/yyyy") & "',"
                    Else
                        StrColumn = StrColumn & "Null,"
                    End If
                    StrColumn = StrColumn & "LicenceNo3='" & SqlText(UCase(Trim(TxtLicenseNo3.Text))) & "',"
                    StrColumn = StrColumn & "LicenceNo3ExpDate="
                    If Trim(TxtLicenseNo3.Text) <> "" Then
                        StrColumn = StrColumn & "'" & Format(DtpLicDate3.Value, "dd/MMM/yyyy") & "',"
                    Else
                        StrColumn = StrColumn & "Null,"
                    End If
                    StrColumn = StrColumn & "LicenceNo4='" & SqlText(UCase(Trim(TxtLicenseNo4.Text))) & "',"
                    StrColumn = StrColumn & "LicenceNo4ExpDate="
                    If Trim(TxtLicenseNo4.Text) <> "" Then
                        StrColumn = StrColumn & "'" & Format(DtpLicDate4.Value, "dd/MMM/yyyy") & "',"
                    Else
                        StrColumn = StrColumn & "Null,"
                    End If
                    StrColumn = StrColumn & "LicenceNo5='" & SqlText(UCase(Trim(TxtLicenseNo5.Text))) & "',"
                    StrColumn = StrColumn & "LicenceNo5ExpDate="
                    If Trim(TxtLicenseNo5.Text) <> "" Then
                        StrColumn = StrColumn & "'" & Format(DtpLicDate5.Value, "dd/MMM/yyyy") & "',"
                    Else
                        StrColumn = StrColumn & "Null,"
                    End If
                    StrColumn = StrColumn & "LicenceNo6='" & SqlText(UCase(Trim(TxtLicenseNo6.Text))) & "',"
                    StrColumn = StrColumn & "LicenceNo6ExpDate="
                    If Trim(TxtLicenseNo6.Text) <> "" Then
                        StrColumn = StrColumn & "'" & Format(DtpLicDate6.Value, "dd/MMM/yyyy") & "',"
                    Else
                        StrColumn = StrColumn & "Null,"
                    End If
                    StrColumn = StrColumn & "LocalOutState='" & SqlText(UCase(Trim(CboLocal.Text))) & "',"

                    StrColumn = StrColumn & "baddebts='" & IIf(chkBadDebts.Checked, "Y", "N") & "',"

                    StrColumn = StrColumn & "Edidated='" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "Edistaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "edi='Y',"
                    ' AcHeadMaster gets the same edit marks and BR clearing as Customer, using the
                    ' CmbColS built from the branch table.
                    StrColumn = StrColumn & "Transfered='',BckUp='',"
                    StrColumn = StrColumn & CmbColS

                    StrColumn = StrColumn & "de='N'"
                    ' SkCon2 is replaced by a fresh connection, and SkCmd2 is rebuilt on it. The
                    ' transaction and every later SkCmd2 statement, including the opening-balance
                    ' writes, use this new connection.
                    SkCon2.Close()
                    SkCon2 = New SqlClient.SqlConnection(conset.TranStr)
                    SkCon2.Open()
                    SkCmd2 = New SqlClient.SqlCommand("select * from sysobjects", SkCon2)
                    SkDtR1 = SkCmd2.ExecuteReader
                    If SkDtR1.IsClosed = False Then SkDtR1.Close()
                    ' SkTran2 begins only after the Customer update has run, so an error before
                    ' this point leaves SkTran2 as Nothing.
                    SkTran2 = SkCon2.BeginTransaction
                    SkCmd2.Transaction = SkTran2
                    ' Here the code goes through Val, while the Customer update used Ecuscode as
                    ' it was.
                    SkCmd2.CommandText = "update AcHeadMaster set " & StrColumn & " where cuscode=" & Val(Ecuscode)
                    SkCmd2.ExecuteNonQuery()
                Else
                    ' This insert builds the same column list as the add path, except for Branch
                    ' and Cuscode below.
                    StrColumn = "AcGroup,"
                    StrInsert = "'" & SqlText(UCase(Trim(CboGroup.Text))) & "',"

                    StrColumn = StrColumn & "AcSubGroup,"
                    StrInsert = StrInsert & "'" & SqlText(UCase(Trim(CboSubGroup.Text))) & "',"

                    StrColumn = StrColumn & "AcSubLedGroup,"
                    StrInsert = StrInsert & "'" & SqlText(UCase(Trim(CboSubLedger.Text))) & "',"

                    StrColumn = StrColumn & "dealerseal,"
                    StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtDealerSeal.Text))) & "',"

                    StrColumn = StrColumn & "Purity,"
                    StrInsert = StrInsert & IIf(Val(TxtPurity.Text) = 0, "100", Val(TxtPurity.Text)) & ","

                    StrColumn = StrColumn & "TnGSTNo,"
                    StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtTnGstNo.Text))) & "',"

                    StrColumn = StrColumn & "LicenceName1,"
                    StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseName1.Text))) & "',"

                    StrColumn = StrColumn & "LicenceName2,"
                    StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseName2.Text))) & "',"

                    StrColumn = StrColumn & "LicenceNo1,"
                    StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseNo1.Text))) & "',"
                    If Trim(TxtLicenseNo1.Text) <> "" Then
                        StrColumn = StrColumn & "LicenceNo1ExpDate,"
                        StrInsert = StrInsert & "'" & Format(DtpLicDate1.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "LicenceNo2,"
                    StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseNo2.Text))) & "',"
                    If Trim(TxtLicenseNo2.Text) <> "" Then
                        StrColumn = StrColumn & "LicenceNo2ExpDate,"
                        StrInsert = StrInsert & "'" & Format(DtpLicDate2.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "LicenceNo3,"
                    StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseNo3.Text))) & "',"
                    If Trim(TxtLicenseNo3.Text) <> "" Then
                        StrColumn = StrColumn & "LicenceNo3ExpDate,"
                        StrInsert = StrInsert & "'" & Format(DtpLicDate3.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "LicenceNo4,"
                    StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseNo4.Text))) & "',"
                    If Trim(TxtLicenseNo4.Text) <> "" Then
                        StrColumn = StrColumn & "LicenceNo4ExpDate,"
                        StrInsert = StrInsert & "'" & Format(DtpLicDate4.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "LicenceNo5,"
                    StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseNo5.Text))) & "',"
                    If Trim(TxtLicenseNo5.Text) <> "" Then
                        StrColumn = StrColumn & "LicenceNo5ExpDate,"
                        StrInsert = StrInsert & "'" & Format(DtpLicDate5.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "LicenceNo6,"
                    StrInsert = StrInsert & "'" & SqlText(UCase(Trim(TxtLicenseNo6.Text))) & "',"
                    If Trim(TxtLicenseNo6.Text) <> "" Then
                        StrColumn = StrColumn & "LicenceNo6ExpDate,"
                        StrInsert = StrInsert & "'" & Format(DtpLicDate6.Value, "dd/MMM/yyyy") & "',"
                    End If

                    StrColumn = StrColumn & "LocalOutState,"
                    StrInsert = StrInsert & "'" & SqlText(UCase(Trim(CboLocal.Text))) & "',"

                    StrColumn = StrColumn & "baddebts,"
                    StrInsert = StrInsert & "'" & IIf(chkBadDebts.Checked, "Y", "N") & "',"

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Branch,"
                    ' A ledger row created during an edit takes its branch from EdiBranch, not
                    ' DefaultBranch.
                    StrInsert = StrInsert & Val(EdiBranch) & ","

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Cuscode"
                    ' The new ledger row takes the code of the account being edited, so it links
                    ' to the Customer row just updated.
                    StrInsert = StrInsert & Ecuscode

                    ' The insert path reconnects SkCon2 the same way the update path does before
                    ' starting SkTran2.
                    SkCon2.Close()
                    SkCon2 = New SqlClient.SqlConnection(conset.TranStr)
                    SkCon2.Open()
                    SkCmd2 = New SqlClient.SqlCommand("select * from sysobjects", SkCon2)
                    SkDtR1 = SkCmd2.ExecuteReader
                    If SkDtR1.IsClosed = False Then SkDtR1.Close()
                    SkTran2 = SkCon2.BeginTransaction
                    SkCmd2.Transaction = SkTran2
                    SkCmd2.CommandText = "insert into AcHeadMaster(" & StrColumn & ") values (" & StrInsert & ")"
                    ' The insert runs under SkTran2 and is rolled back with everything else if a
                    ' later statement fails.
                    SkCmd2.ExecuteNonQuery()

                End If
                ' Project and branch links are deleted and rebuilt from the current ticks. Bank
                ' rows are only set inactive, and the rows still shown in the grid are inserted
                ' again as active, so earlier bank rows remain stored as 'N'.
                SkCmd1.CommandText = "Delete from LinkAchead where cuscode=" & Val(Ecuscode)
                ' Both the delete and the deactivation run through SkCmd1 inside SkTran1, so a
                ' failed save restores the old links and the bank flags.
                SkCmd1.ExecuteNonQuery()
                SkCmd1.CommandText = "UpDate LinkAcBankDetails Set Active='N' where cuscode=" & Val(Ecuscode)
                SkCmd1.ExecuteNonQuery()

                With MsfBankDetails
                    For RowNo = 1 To .Rows.Count - 1
                        ' The grid filter is the same as on add: an account number, an empty
                        ' column 4 and ChkAllParty unticked.
                        If Not Trim("" & .Item(RowNo, 1)) = "" And Trim("" & .Item(RowNo, 4)) = "" And ChkAllParty.Checked = False Then
                            StrColumn = "Active,"
                            StrInsert = "'Y',"

                            StrColumn = StrColumn & "CusCode,"
                            ' Rows are written under the existing code, Ecuscode, and not a new
                            ' one.
                            StrInsert = StrInsert & Val(Ecuscode) & ","

                            StrColumn = StrColumn & "BankName,"
                            StrInsert = StrInsert & "'" & SqlText(UCase(Trim("" & .Item(RowNo, 0)))) & "',"
                            StrColumn = StrColumn & "IFSCCode,"
                            StrInsert = StrInsert & "'" & SqlText(UCase(Trim("" & .Item(RowNo, 2)))) & "',"

                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "upstaff,"
                            StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                            StrColumn = StrColumn & "BankAcNo"
                            StrInsert = StrInsert & "'" & SqlText(UCase(Trim("" & .Item(RowNo, 1)))) & "'"
                            SkCmd1.CommandText = "insert into LinkAcBankDetails(" & StrColumn & ") values (" & StrInsert & ")"
                            SkCmd1.ExecuteNonQuery()
                        End If
                    Next
                End With

                With CboProject
                    For RowNo = 1 To .Items.Count - 1
                        ' ProjectC was reset at the start of Save, so the first qualifying project
                        ' of this edit becomes the opening-balance project.
                        If CboProject.Items(RowNo).Checked = True Or CboProject.Items(0).Checked = True Then
                            If Val(ProjectC) = 0 Then
                                ProjectC = CInt(Val(Trim(Mid(Trim(.Items(RowNo).Text), InStr(Trim(.Items(RowNo).Text), "`") + 1))))
                            End If
                            StrColumn = "Active,"
                            StrInsert = "'Y',"

                            StrColumn = StrColumn & "Cuscode,"
                            StrInsert = StrInsert & Val(Ecuscode) & ","

                            StrColumn = StrColumn & "Projectcode"
                            StrInsert = StrInsert & Val(Trim(Mid(Trim(.Items(RowNo).Text), InStr(Trim(.Items(RowNo).Text), "`") + 1))) & ""
                            SkCmd1.CommandText = "insert into LinkAcHead(" & StrColumn & ") values (" & StrInsert & ")"
                            SkCmd1.ExecuteNonQuery()
                        End If
                    Next
                End With

                With LstBranch
                    For RowNo = 1 To .Items.Count - 1
                        ' With item 0 ticked, every branch is linked again after the delete above.
                        If LstBranch.Items(RowNo).Checked = True Or LstBranch.Items(0).Checked = True Then
                            StrColumn = "Active,"
                            StrInsert = "'Y',"

                            StrColumn = StrColumn & "Cuscode,"
                            StrInsert = StrInsert & Val(Ecuscode) & ","

                            StrColumn = StrColumn & "Branch"
                            StrInsert = StrInsert & Val(Trim(Mid(Trim(.Items(RowNo).Text), InStr(Trim(.Items(RowNo).Text), "`") + 1))) & ""
                            SkCmd1.CommandText = "insert into LinkAcHead(" & StrColumn & ") values (" & StrInsert & ")"
                            SkCmd1.ExecuteNonQuery()
                        End If
                    Next
                End With

                ' On edit, earlier opening balances are marked De='Y' and one new row is posted.
                ' Unlike the add path, there is no amount check, so a blank amount posts 0.00.
                If UCase(Trim(conset.compcode)) = "SRR06" Then
                    ' Every earlier opening-balance row for this code is marked, including rows
                    ' marked by earlier edits, so at most one row for the code stays at De='N'
                    ' after a successful edit.
                    SkCmd2.CommandText = "UpDate OpeningBal set De='Y' where cuscode=" & Val(Ecuscode)
                    SkCmd2.ExecuteNonQuery()
                    StrColumn = "CusCode,"
                    ' Ecuscode is written here as it is, while the update just above passes it
                    ' through Val.
                    StrInsert = Ecuscode & ","

                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Purity,"
                    ' Purity here is formatted as typed, so a blank field gives 0.00 in OpeningBal
                    ' while AcHeadMaster stores 100 for the same input.
                    StrInsert = StrInsert & Format(Val(TxtPurity.Text), "0.00") & ","

                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiaPieces,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiaWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'ACHEAD CREATION',"

                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "MakCharge,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Others,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & Format(Val(TxtOpening.Text), "0.00") & ","

                    StrColumn = StrColumn & "RecIss,"
                    ' The same CREDIT rule as on add applies: 'R' for CREDIT, 'I' for anything
                    ' else.
                    StrInsert = StrInsert & IIf(UCase(Trim(CboOpeningType.Text)) = "CREDIT", "'R',", "'I',")

                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "ConvertString,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(conset.DefaultBranch) & ","

                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & ProjectC & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "de"
                    StrInsert = StrInsert & "'N'"
                    ' The new opening balance goes through SkCmd2 on the reconnected SkCon2,
                    ' inside SkTran2.
                    SkCmd2.CommandText = "insert into OpeningBal(" & StrColumn & ") values (" & StrInsert & ")"
                    SkCmd2.ExecuteNonQuery()
                End If
' Both paths finish here: a recorded error rolls back both transactions, and otherwise both are
' committed, SkTran2 first.
L0:
1:
                ' SkDtR2 was opened on conset.TranCon by the existence check and is closed in both
                ' outcomes. The null check covers an error that came before it was opened.
                If Not SkDtR2 Is Nothing AndAlso SkDtR2.IsClosed = False Then SkDtR2.Close()
                ' As on the add path, a non-empty Err.Description is the only sign that an earlier
                ' statement failed.
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    ' SkTran2 is rolled back before SkTran1. Either may be Nothing if the error
                    ' came before it began.
                    If Not SkTran2 Is Nothing Then SkTran2.Rollback()
                    If Not SkTran1 Is Nothing Then SkTran1.Rollback()
                Else
                    ' TranStr is committed first and MainStr second, each on its own connection.
                    SkTran2.Commit()
                    SkTran1.Commit()
                    ' Unlike the add path, nothing is stored in conset.ReturnText here, and
                    ' ReturnSet is not checked.
                    MsgBox("Edit Sucess", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "T.Prakash")
                End If
                ' Both edit connections are closed whatever the outcome.
                If Not SkCon1 Is Nothing Then SkCon1.Close()
                If Not SkCon2 Is Nothing Then SkCon2.Close()
                ' Focus returns to the add button, as on the add path.
                CmdAdd.Focus()
            End If
        End If
    End Sub
End Class
