' Handles the keyboard on the account picker list cusflx of the account master form. Enter on a
' row that has a name and a positive code reads that customer's record from the database and
' copies it into the form's controls. This includes its signed opening balance, bad-debt flag,
' agent and area. It then loads and ticks the projects and branches linked to the account, hides
' the picker frame and passes control to the edit handler. Escape closes the picker, and letters A
' through X pick a visible row by offset and run the handler again.
Partial Public Class FrmAcMaster
    Inherits System.Windows.Forms.Form

    Dim R As Integer
    ''' <summary>
    ''' Branch number of the last record loaded through the picker; Val turns a null or non-numeric
    ''' branch into 0.
    ''' </summary>
    Dim EdiBranch As Double

    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown

        Dim I, J As Integer
        If e.KeyCode = Keys.Enter Then
            ad = 7
            With cusflx
                ' A row is loaded only when its name column is not blank and its code column
                ' parses above 0. An empty or "0" code gives Val 0, so Enter does nothing.
                If .SelectedItems.Count > 0 AndAlso ((Trim(.SelectedItems(0).SubItems(1).Text) <> "") And Val(.SelectedItems(0).SubItems(6).Text) > 0) Then
                    ' The opening balance adds amounts with RecIss 'R' and subtracts all others,
                    ' skipping rows flagged de='Y'. The left join with isnull gives baddebts 'N'
                    ' when the account has no head row.
                    MainForm.RSS = SKData("select isnull(B.Itc,'') ITC,isnull(B.ITCPer,0) ITCPer,B.CusOrder,NameT,(select sum(case when RecIss='R' then Amount else -Amount end) from OpeningBal where CusCode=b.cuscode and isnull(de,'')<>'Y') OpeningBal,AcSubLedGroup,B.AreaCode,LocalOutState,TnGSTNo,LicenceName1,LicenceName2,LicenceNo1,LicenceNo2,LicenceNo3,LicenceNo4,LicenceNo5,LicenceNo6,LicenceNo1ExpDate,LicenceNo2ExpDate,LicenceNo3ExpDate,LicenceNo4ExpDate,LicenceNo5ExpDate,LicenceNo6ExpDate,ContactPersonCell,ContactPerson,(Select Top 1 AreaName from " & MAINDB & ".dbo.AreaMaster where AreaCode=b.AreaCode) AreaName,(Select Top 1 CusName from " & MAINDB & ".dbo.Customer where CusCode=b.AgentCode) AgentName,B.AgentCode,BankName,BankAcNo,IFSCCode,b.Category,CSTNo,ServiceTaxNo,TinNo,CreditDays,PanNo,Salutation,acgroup,isnull(a.baddebts,'N') baddebts,DealerSeal,Purity,b.cuscode,b.cusname,b.add1,b.add2,b.add3,b.doorno,b.area,b.city,B.State,b.cof,b.pincode,b.phone,b.cell,b.email,AcSubGroup,b.branch,B.CreditAmtLimit,b.AadharNo,b.Gstnos from " & MAINDB & ".dbo.Customer b left join AcHeadMaster a on a.cuscode=b.cuscode where b.cuscode=" & Val(.SelectedItems(0).SubItems(6).Text), TranCon)
                    If MainForm.RSS.Read = True Then
                        TxtOpening.Text = "" & MainForm.RSS("OpeningBal") & ""
                        ' A non-negative sum is shown as CREDIT. A negative one is flipped
                        ' positive and shown as DEBIT; for example, -1500 becomes 1500 DEBIT. A
                        ' null sum gives empty text, which Val reads as 0, so it is treated as
                        ' CREDIT.
                        If Val(TxtOpening.Text) >= 0 Then
                            CboOpeningType.Text = "CREDIT"
                        Else
                            TxtOpening.Text = Val(TxtOpening.Text) * -1
                            CboOpeningType.Text = "DEBIT"
                        End If
                        TxtName.Text = "" & MainForm.RSS("cusname") & ""
                        CboSalutation.Text = "" & MainForm.RSS("Salutation") & ""
                        CboGroup.Text = "" & MainForm.RSS("AcGroup") & ""
                        CboSubGroup.Text = "" & MainForm.RSS("AcSubGroup") & ""
                        CboSubLedger.Text = "" & MainForm.RSS("AcSubLedGroup") & ""
                        TxtCo.Text = "" & MainForm.RSS("cof") & ""
                        TxtTamilName.Text = "" & MainForm.RSS("NameT") & ""
                        TxtDoorNo.Text = "" & MainForm.RSS("doorno") & ""
                        TxtAddress1.Text = "" & MainForm.RSS("add1") & ""
                        TxtAddress2.Text = "" & MainForm.RSS("add2") & ""
                        TxtAddress3.Text = "" & MainForm.RSS("add3") & ""
                        CboArea.Text = "" & MainForm.RSS("area") & ""
                        CboCity.Text = "" & MainForm.RSS("city") & ""
                        CboState.Text = "" & MainForm.RSS("State") & ""
                        TxtPincode.Text = "" & MainForm.RSS("pincode") & ""
                        TxtPhone.Text = "" & MainForm.RSS("phone") & ""
                        TxtCellNo.Text = "" & MainForm.RSS("cell") & ""
                        TxtAreaOrder.Text = "" & MainForm.RSS("CusOrder") & ""
                        TxtTnGstNo.Text = "" & MainForm.RSS("TnGSTNo") & ""
                        TxtLicenseName1.Text = "" & MainForm.RSS("LicenceName1") & ""
                        TxtLicenseName2.Text = "" & MainForm.RSS("LicenceName2") & ""
                        TxtLicenseNo1.Text = "" & MainForm.RSS("LicenceNo1") & ""
                        TxtLicenseNo2.Text = "" & MainForm.RSS("LicenceNo2") & ""
                        TxtLicenseNo3.Text = "" & MainForm.RSS("LicenceNo3") & ""
                        TxtLicenseNo4.Text = "" & MainForm.RSS("LicenceNo4") & ""
                        TxtLicenseNo5.Text = "" & MainForm.RSS("LicenceNo5") & ""
                        TxtLicenseNo6.Text = "" & MainForm.RSS("LicenceNo6") & ""
                        ' A picker date is set only when that expiry is present. A null expiry
                        ' leaves the picker holding whatever value it had before.
                        If Trim("" & MainForm.RSS("LicenceNo1ExpDate") & "") <> "" Then DtpLicDate1.Value = Format(MainForm.RSS("LicenceNo1ExpDate"), "dd/MMM/yyyy")
                        If Trim("" & MainForm.RSS("LicenceNo2ExpDate") & "") <> "" Then DtpLicDate2.Value = Format(MainForm.RSS("LicenceNo2ExpDate"), "dd/MMM/yyyy")
                        If Trim("" & MainForm.RSS("LicenceNo3ExpDate") & "") <> "" Then DtpLicDate3.Value = Format(MainForm.RSS("LicenceNo3ExpDate"), "dd/MMM/yyyy")
                        If Trim("" & MainForm.RSS("LicenceNo4ExpDate") & "") <> "" Then DtpLicDate4.Value = Format(MainForm.RSS("LicenceNo4ExpDate"), "dd/MMM/yyyy")
                        If Trim("" & MainForm.RSS("LicenceNo5ExpDate") & "") <> "" Then DtpLicDate5.Value = Format(MainForm.RSS("LicenceNo5ExpDate"), "dd/MMM/yyyy")
                        If Trim("" & MainForm.RSS("LicenceNo6ExpDate") & "") <> "" Then DtpLicDate6.Value = Format(MainForm.RSS("LicenceNo6ExpDate"), "dd/MMM/yyyy")
                        CboLocal.Text = "" & MainForm.RSS("LocalOutState") & ""
                        TxtContactPerson.Text = "" & MainForm.RSS("ContactPerson") & ""
                        TxtContactNo.Text = "" & MainForm.RSS("ContactPersonCell") & ""
                        TxtEmail.Text = "" & MainForm.RSS("email") & ""
                        CboCategory.Text = "" & MainForm.RSS("category") & ""
                        ' Agent and area combos take the form name`code, matching how their
                        ' entries are keyed. A null code leaves the text ending in a bare
                        ' backtick.
                        cboAgent.Text = "" & MainForm.RSS("AgentName") & "" & "`" & MainForm.RSS("AgentCode") & ""
                        CboAreaMaster.Text = "" & MainForm.RSS("AreaName") & "" & "`" & MainForm.RSS("AreaCode") & ""
                        TxtDealerSeal.Text = "" & MainForm.RSS("DealerSeal") & ""
                        EdiBranch = Val("" & MainForm.RSS("Branch") & "")
                        TxtPurity.Text = "" & MainForm.RSS("purity") & ""
                        ' Val makes null or blank numeric columns show as 0 instead of empty.
                        TxtCreditDays.Text = Val("" & MainForm.RSS("CreditDays") & "")
                        TxtITCPercentage.Text = Val("" & MainForm.RSS("ITCPer") & "")
                        ' The box is cleared first so a tick from the previously loaded account
                        ' does not carry over when ITC is not 'Y'.
                        ChkITC.Checked = False
                        If UCase(Trim("" & MainForm.RSS("ITC") & "")) = "Y" Then ChkITC.Checked = True
                        TxtCreditAmtLimit.Text = Val("" & MainForm.RSS("CreditAmtLimit") & "")
                        ' These boxes are assigned only for non-null values, so a null column
                        ' leaves the earlier text in place.
                        If MainForm.RSS("PanNo") IsNot DBNull.Value Then TxtPanNo.Text = MainForm.RSS("PanNo")
                        If MainForm.RSS("TinNo") IsNot DBNull.Value Then TxtTinNo.Text = MainForm.RSS("TinNo")
                        If MainForm.RSS("ServiceTaxNo") IsNot DBNull.Value Then TxtServiceTaxNo.Text = MainForm.RSS("ServiceTaxNo")
                        If MainForm.RSS("CSTNo") IsNot DBNull.Value Then TxtCSTNo.Text = MainForm.RSS("CSTNo")
                        If MainForm.RSS("GSTNos") IsNot DBNull.Value Then TxtGSTNo.Text = MainForm.RSS("GSTNos")
                        If MainForm.RSS("AadharNo") IsNot DBNull.Value Then TxtAdharNo.Text = MainForm.RSS("AadharNo")
                        If MainForm.RSS("BankName") IsNot DBNull.Value Then CboBank.Text = MainForm.RSS("BankName")
                        If MainForm.RSS("IFSCCode") IsNot DBNull.Value Then TxtIFSCCode.Text = MainForm.RSS("IFSCCode")
                        If MainForm.RSS("BankAcNo") IsNot DBNull.Value Then TxtBankAcNo.Text = MainForm.RSS("BankAcNo")
                        chkBadDebts.Checked = False
                        ' The customer code is kept in Ecuscode, which the two link queries below
                        ' use.
                        Ecuscode = MainForm.RSS("cuscode")
                        ' IIf evaluates both arms, so Trim runs on baddebts even when the first
                        ' test picks "". This is safe only because the query's isnull guarantees
                        ' baddebts is never null.
                        If IIf("" & MainForm.RSS("baddebts") & "" = "", "", UCase(Trim(MainForm.RSS("baddebts")))) = "Y" Then chkBadDebts.Checked = True
                        ' Lists only active projects that have an active LinkAcHead row for this
                        ' customer with a positive project code.
                        CboProject = FillListView(CboProject, 560, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and ProjectCode in(Select ProjectCode from LinkAcHead where isnull(Active,'')<>'N' and Isnull(ProjectCode,0)>0 and cuscode=" & Ecuscode & ") Order By ProjectCode", MainCon, "ALL")
                        ' Branches are filtered the same way, through LinkAcHead rows with a
                        ' positive branch for this customer.
                        LstBranch = FillListView(LstBranch, 560, "select branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and BranchCode in(Select Branch from LinkAcHead where isnull(Active,'')<>'N' and Isnull(Branch,0)>0 and cuscode=" & Ecuscode & ") Order By name", MainCon, "ALL")
                        With CboProject
                            ' Ticking starts at index 1, so the first entry keeps its state. A
                            ' list with zero or one item is left unticked.
                            For I = 1 To .Items.Count - 1
                                .Items(I).Checked = True
                            Next
                        End With

                        With LstBranch
                            For I = 1 To .Items.Count - 1
                                .Items(I).Checked = True
                            Next
                        End With
                        ' The picker is hidden before bank details are filled and the edit handler
                        ' is invoked directly with SKClick as its event arguments.
                        CusFrame.Visible = False
                        FillBankDetails()
                        CmdEdit.Focus()
                        CmdEdit_Click(CmdEdit, SKClick)
                    End If
                End If
            End With
        Else
            ' Escape abandons the pick and returns focus to the name box without loading anything.
            If e.KeyCode = Keys.Escape Then
                CusFrame.Visible = False
                TxtName.Focus()
            Else
                Dim k As Integer = 0
                k = e.KeyCode
                ' Key codes 65 to 88 are the letters A to X. Each letter selects a row counted
                ' from the top visible item; for example, C (67) picks TopItem.Index + 2, the
                ' third visible row.
                If (k >= 65 And k <= 88) Then
                    ' If the offset runs past the last item or no top item exists, the error jumps
                    ' to L0 and the key is ignored.
                    On Error GoTo L0
                    cusflx.Items(cusflx.TopItem.Index + (k - 65)).Selected = True
                    ' Re-enters this handler with E1 as its key arguments, so the selected row
                    ' loads only when E1 carries the Enter key.
                    cusflx_KeyDown(cusflx, E1)
L0:
                End If
            End If
        End If
    End Sub

End Class
