Imports Microsoft.SqlServer.Management.Smo
Imports System.Data.SqlClient

Partial Module conset
    ''' <summary>
    ''' Applies the menu layout for one company code: hides every item in the reset list, then shows
    ''' the set chosen for strstr. The function always returns True when it finishes, because
    ''' nothing exits early and the only False assignment is overwritten at the end.
    ''' </summary>
    Public Function company(ByVal strstr As String) As Boolean
        ' This is built from the module's compcode, not from strstr, so the stored value and the
        ' menu layout can come from different codes. Surrounding spaces are trimmed and single
        ' quotes are added, so a compcode of " SRR50 " becomes 'SRR50' with the quotes included.
        ' It runs on every call, including for codes that no branch matches.
        GROUPCOMPANY = "'" & Trim(compcode) & "'"
        ' Only a placeholder while the body runs; the True assignment at the end replaces it on
        ' every path.
        company = False
        ' Set to 1 on every call, before the code is matched and whatever the code is.
        MainForm.rep = 1
        ' Start from a fully hidden menu so that nothing shown for a previously applied code stays
        ' visible. The branches below only switch items on, so this reset must stay ahead of them.
        ' Any new item that a branch shows should also be added here, otherwise it keeps its old
        ' state when the code changes. MnuArea, m52, MnuCity and MnuCategory are not part of this
        ' reset.
        MainForm.MnuFile.Visible = False
        ' MnuClear, MnuLogin, MnuYearSelect, MnuDataBaseUtility and MnuOperatorLogRelease, like
        ' MnuFile, MenuItem113 and MnuSetup, are set True again by every branch. For these items
        ' the reset only changes the outcome when strstr matches no code. With any listed code
        ' they end up visible, whatever the previous call left behind.
        MainForm.MnuClear.Visible = False
        ' m1, m2, m3 and m4 are hidden here and switched back on in every branch next to the file
        ' items. They therefore end up hidden only for an unmatched code, for example
        ' company("XXXXX").
        MainForm.m1.Visible = False
        MainForm.MnuLogin.Visible = False
        MainForm.m2.Visible = False
        MainForm.MnuYearSelect.Visible = False
        MainForm.m3.Visible = False
        MainForm.MnuDataBaseUtility.Visible = False
        MainForm.m4.Visible = False
        MainForm.MnuOperatorLogRelease.Visible = False
        MainForm.MenuItem113.Visible = False
        MainForm.MnuSetup.Visible = False
        ' Without this line, a call with SKSUN followed by a call with SRR34 would leave SMS
        ' showing. No branch from SRR34 onward assigns MenuItem152 or MnuSMS at all, so this reset
        ' is the only thing that hides them for those codes.
        MainForm.MenuItem152.Visible = False
        MainForm.MnuSMS.Visible = False
        MainForm.MenuItem16.Visible = False
        MainForm.MnuExit.Visible = False
        ' MnuGeneralMaster, MnuGeneral, MnuSecurityMaster, m42 and MnuParamControl are shown by
        ' every branch. They are always set in this same order, so they too stay hidden only when
        ' no code matches.
        MainForm.MnuGeneralMaster.Visible = False
        MainForm.MnuGeneral.Visible = False
        MainForm.MnuSecurityMaster.Visible = False
        MainForm.m42.Visible = False
        MainForm.MnuParamControl.Visible = False
        MainForm.m44.Visible = False
        ' The GIRIS and SRR09 groups depend on this line for head creation, because their branches
        ' never mention m44 or MnuHeadCreation. After a call with SKSUN, which shows them, a call
        ' with GIRIS hides them only because of this reset.
        MainForm.MnuHeadCreation.Visible = False
        ' Only the ANNA0 branch switches MenuItem11 and MnuAcBankDetails on. When ANNA0 is
        ' followed by a call with any other code, this reset is the only step that hides them
        ' again.
        MainForm.MenuItem11.Visible = False
        MainForm.MnuAcBankDetails.Visible = False
        MainForm.MenuItem80.Visible = False
        ' MenuItem80, MnuCashCounter, MenuItem81, MnuBankMaster, M41, MnuStaff and MnuOperator are
        ' all set True again by every branch. Their hidden state here only lasts when strstr
        ' matches nothing.
        MainForm.MnuCashCounter.Visible = False
        MainForm.MenuItem81.Visible = False
        MainForm.MnuBankMaster.Visible = False
        MainForm.M41.Visible = False
        MainForm.MnuStaff.Visible = False
        MainForm.MnuOperator.Visible = False
        ' Every branch from SRR34 onward sets MenuItem3 and MnuStaffDetails to False again, and
        ' the first four groups leave them alone. Editing only this reset line would therefore
        ' change nothing for SRR34 and later codes. To show staff details for such a code, a True
        ' assignment has to go inside that code's branch.
        MainForm.MenuItem3.Visible = False
        MainForm.MnuStaffDetails.Visible = False
        MainForm.MenuItem10.Visible = False
        MainForm.MnuDepartment.Visible = False
        MainForm.MenuItem230.Visible = False
        MainForm.MnuDesignation.Visible = False
        MainForm.MenuItem9.Visible = False
        MainForm.MnuOperDepartment.Visible = False
        MainForm.m45.Visible = False
        ' SKSUN, GIRIS, SRR15 and ANNAI run branches that never mention year end. After a call
        ' with any code from SRR34 onward, a call with one of those codes relies on this line to
        ' hide MenuItem65 and MnuYearEnd again.
        MainForm.MenuItem65.Visible = False
        MainForm.MnuYearEnd.Visible = False
        MainForm.MnuSalaryMaster.Visible = False
        ' Worked example: company("SRR55") followed by company("SRR74") keeps staff shifts on,
        ' because both branches set them True after this reset. A following company("KPAYR")
        ' leaves them hidden, since that branch never touches MenuItem7 or MnuStaffShifts.
        MainForm.MenuItem7.Visible = False
        MainForm.MnuStaffShifts.Visible = False
        ' MnuTransaction and MnuAttendanceTransactions come back in every branch. The transaction
        ' items around them vary by code: advance, fine, incentive, add, permission leave and
        ' holidays.
        MainForm.MnuTransaction.Visible = False
        MainForm.MnuAttendanceTransactions.Visible = False
        ' Advance, add (MenuItem1, MnuAdd) and the advance report (MenuItem62, MnuAdvanceReport)
        ' are shown by exactly the same branches. That is every branch except the GIRIS group and
        ' the SRR09 group, and those two rely on this reset to keep all three pairs hidden.
        MainForm.MenuItem2.Visible = False
        MainForm.MnuAdvance.Visible = False
        ' Fine follows a different pattern from advance: the SRR09 group shows it and ANNA0 does
        ' not. Of all the branches, only the GIRIS group and ANNA0 leave MenuItem4 and MnuFine at
        ' this hidden value.
        MainForm.MenuItem4.Visible = False
        MainForm.MnuFine.Visible = False
        ' The SRRA2 and SRR76 layouts differ only in incentive. So a call with SRRA2 followed by
        ' one with SRR76 changes nothing visible except that this line hides MenuItem12 and
        ' MnuIncentive, and the SRR76 branch does not turn them back on.
        MainForm.MenuItem12.Visible = False
        MainForm.MnuIncentive.Visible = False
        MainForm.MenuItem1.Visible = False
        MainForm.MnuAdd.Visible = False
        MainForm.MenuItem5.Visible = False
        MainForm.MnuPermissionLeave.Visible = False
        ' The SRR74 and SRR55 layouts differ only in holidays and MnuCategory. Moving from SRR74
        ' to SRR55, this line hides MenuItem8 and MnuHolidays, while MnuCategory keeps the False
        ' that SRR74 gave it, because neither the reset nor SRR55 touches it.
        MainForm.MenuItem8.Visible = False
        MainForm.MnuHolidays.Visible = False
        ' MnuReport, mnuSalary, MnuSalaryReport, MenuItem6 and MnuAttendance are in the shown set
        ' of every branch. Like the file items, they stay hidden only when strstr matches no code.
        MainForm.MnuReport.Visible = False
        MainForm.mnuSalary.Visible = False
        MainForm.MnuSalaryReport.Visible = False
        MainForm.MenuItem6.Visible = False
        MainForm.MnuAttendance.Visible = False
        MainForm.MenuItem62.Visible = False
        MainForm.MenuItem13.Visible = False
        MainForm.MnuSalarys.Visible = False
        MainForm.MnuAdvanceReport.Visible = False
        ' MenuItem14 and MnuDeletedReportS open every branch. They are visible for every matched
        ' code and hidden only when strstr matches none of the lists.
        MainForm.MenuItem14.Visible = False
        MainForm.MnuDeletedReportS.Visible = False
        ' When a call for SRR34, SRRM0 or SRRD2 is followed by a call for any other code, this
        ' part of the reset is what clears the address section. Without it, the customer entry and
        ' every per-field address report would stay on.
        MainForm.MnuAddress.Visible = False
        MainForm.MnuAddressMaster.Visible = False
        MainForm.MnuCustomer.Visible = False
        MainForm.MnuAddressReport.Visible = False
        ' MnuNameWise through MnuPersonalDetails appear here in the same order as the SRR34 branch
        ' sets them. That makes it straightforward to check that the hide list and the show list
        ' match item for item.
        MainForm.MnuNameWise.Visible = False
        MainForm.MnuSofWise.Visible = False
        MainForm.MnuCofWise.Visible = False
        MainForm.MnuDoorNoWise.Visible = False
        MainForm.MnuAddress1Wise.Visible = False
        MainForm.MnuAddress2Wise.Visible = False
        MainForm.MnuAddress3Wise.Visible = False
        MainForm.MnuAreaWise.Visible = False
        MainForm.MnuCityWise.Visible = False
        MainForm.MnuPhoneNoWise.Visible = False
        MainForm.MnuCellNoWise.Visible = False
        MainForm.MnuCategoryWise.Visible = False
        MainForm.MnuWeddingDateWise.Visible = False
        MainForm.MnuBirthDateWise.Visible = False
        MainForm.MnuWedBirthReport.Visible = False
        MainForm.MnuPersonalDetails.Visible = False
        ' strstr is compared as passed, without trimming, so a code with surrounding spaces
        ' matches no branch. The conditions are tested top to bottom and only the first match
        ' runs, so a code added to two lists gets only the earlier layout. A code that matches
        ' nothing leaves every item from the reset hidden, and the function still returns True.
        ' This first group shows file, setup, SMS, the masters including head creation, and the
        ' advance, fine and add transactions with the advance report. It shows no year end,
        ' holidays, incentive or address items.
        If strstr = "SKSUN" Or strstr = "RUBYS" Or strstr = "SKSRR" Then

            ' For SKSUN, RUBYS or SKSRR the shown set equals SRR76's apart from two pairs. This
            ' branch adds SMS (MenuItem152, MnuSMS) and leaves year end (MenuItem65, MnuYearEnd)
            ' hidden.
            MainForm.MenuItem14.Visible = True
            MainForm.MnuDeletedReportS.Visible = True
            MainForm.MnuFile.Visible = True
            MainForm.MnuClear.Visible = True
            MainForm.m1.Visible = True
            MainForm.MnuLogin.Visible = True
            MainForm.m2.Visible = True
            MainForm.MnuYearSelect.Visible = True
            MainForm.m3.Visible = True
            MainForm.MnuDataBaseUtility.Visible = True
            MainForm.m4.Visible = True
            MainForm.MnuOperatorLogRelease.Visible = True
            MainForm.MenuItem113.Visible = True
            MainForm.MnuSetup.Visible = True
            ' SMS (MenuItem152, MnuSMS) is shown only in the first four groups; every later branch
            ' leaves it hidden.
            MainForm.MenuItem152.Visible = True
            MainForm.MnuSMS.Visible = True
            MainForm.MenuItem16.Visible = True
            MainForm.MnuExit.Visible = True
            ' The master items from MnuGeneralMaster to MnuParamControl are shown by every branch.
            ' Between layouts, the master area differs only in head creation (m44,
            ' MnuHeadCreation) and, for ANNA0 alone, bank account details.
            MainForm.MnuGeneralMaster.Visible = True
            MainForm.MnuGeneral.Visible = True
            MainForm.MnuSecurityMaster.Visible = True
            MainForm.m42.Visible = True
            MainForm.MnuParamControl.Visible = True
            MainForm.m44.Visible = True
            ' Head creation is shown here and in every later branch except the GIRIS and SRR09
            ' groups. Those two groups are the ones tested between this branch and ANNAI.
            MainForm.MnuHeadCreation.Visible = True
            MainForm.MenuItem80.Visible = True
            MainForm.MnuCashCounter.Visible = True
            MainForm.MenuItem81.Visible = True
            MainForm.MnuBankMaster.Visible = True
            MainForm.M41.Visible = True
            MainForm.MnuStaff.Visible = True
            MainForm.MnuOperator.Visible = True
            MainForm.MenuItem10.Visible = True
            MainForm.MnuDepartment.Visible = True
            MainForm.MenuItem230.Visible = True
            MainForm.MnuDesignation.Visible = True
            MainForm.MenuItem9.Visible = True
            MainForm.MnuOperDepartment.Visible = True
            MainForm.m45.Visible = True
            MainForm.MnuSalaryMaster.Visible = True
            ' In this branch the transaction items shown are attendance, advance, fine and add.
            ' Incentive, permission leave and holidays stay at the reset's False.
            MainForm.MnuTransaction.Visible = True
            MainForm.MnuAttendanceTransactions.Visible = True
            MainForm.MenuItem2.Visible = True
            MainForm.MnuAdvance.Visible = True
            MainForm.MenuItem4.Visible = True
            MainForm.MnuFine.Visible = True
            MainForm.MenuItem1.Visible = True
            MainForm.MnuAdd.Visible = True
            ' On the report side this branch shows salary, attendance and the advance report but
            ' leaves MenuItem13 and MnuSalarys hidden. So this group differs from SRR50 in reports
            ' too, not only in SMS, year end, holidays and incentive.
            MainForm.MnuReport.Visible = True
            MainForm.mnuSalary.Visible = True
            MainForm.MnuSalaryReport.Visible = True
            MainForm.MenuItem6.Visible = True
            MainForm.MnuAttendance.Visible = True
            MainForm.MenuItem62.Visible = True
            ' This is the last assignment of the branch. Control passes from here straight to the
            ' final company = True without testing any of the remaining ElseIf conditions.
            MainForm.MnuAdvanceReport.Visible = True

        ElseIf strstr = "GIRIS" Or strstr = "HEADS" Or strstr = "YERCD" _
              Or strstr = "SKRUB" Or strstr = "SRR01" Or strstr = "CCCCC" Then
            ' Compared with the first group, this one leaves out head creation (m44,
            ' MnuHeadCreation), the advance, fine and add transactions, and the advance report
            ' (MenuItem62, MnuAdvanceReport). SMS stays visible.
            MainForm.MenuItem14.Visible = True
            MainForm.MnuDeletedReportS.Visible = True
            MainForm.MnuFile.Visible = True
            MainForm.MnuClear.Visible = True
            MainForm.m1.Visible = True
            MainForm.MnuLogin.Visible = True
            MainForm.m2.Visible = True
            MainForm.MnuYearSelect.Visible = True
            MainForm.m3.Visible = True
            MainForm.MnuDataBaseUtility.Visible = True
            MainForm.m4.Visible = True
            MainForm.MnuOperatorLogRelease.Visible = True
            MainForm.MenuItem113.Visible = True
            MainForm.MnuSetup.Visible = True
            MainForm.MenuItem152.Visible = True
            MainForm.MnuSMS.Visible = True
            MainForm.MenuItem16.Visible = True
            MainForm.MnuExit.Visible = True
            MainForm.MnuGeneralMaster.Visible = True
            MainForm.MnuGeneral.Visible = True
            MainForm.MnuSecurityMaster.Visible = True
            MainForm.m42.Visible = True
            MainForm.MnuParamControl.Visible = True
            MainForm.MenuItem80.Visible = True
            MainForm.MnuCashCounter.Visible = True
            MainForm.MenuItem81.Visible = True
            MainForm.MnuBankMaster.Visible = True
            MainForm.M41.Visible = True
            MainForm.MnuStaff.Visible = True
            MainForm.MnuOperator.Visible = True
            MainForm.MenuItem10.Visible = True
            MainForm.MnuDepartment.Visible = True
            MainForm.MenuItem230.Visible = True
            MainForm.MnuDesignation.Visible = True
            MainForm.MenuItem9.Visible = True
            MainForm.MnuOperDepartment.Visible = True
            MainForm.m45.Visible = True
            MainForm.MnuSalaryMaster.Visible = True
            ' For these six codes MnuTransaction and MnuAttendanceTransactions are shown. None of
            ' the advance, fine, incentive, add, permission-leave or holiday items are.
            MainForm.MnuTransaction.Visible = True
            MainForm.MnuAttendanceTransactions.Visible = True
            MainForm.MnuReport.Visible = True
            MainForm.mnuSalary.Visible = True
            MainForm.MnuSalaryReport.Visible = True
            MainForm.MenuItem6.Visible = True
            ' SRR01 is matched by this condition, while SRR09, SRR13 to SRR23 and SRR99 are
            ' matched by the next one. Codes that share the SRR prefix can therefore land in
            ' different layouts.
            MainForm.MnuAttendance.Visible = True


        ElseIf strstr = "SRR09" Or strstr = "SRR99" Or strstr = "SRR13" Or strstr = "SRR14" Or strstr = "SRR15" Or _
            strstr = "SRR16" Or strstr = "SRR17" Or strstr = "SRR18" Or strstr = "SRR19" Or strstr = "SRR20" Or _
            strstr = "SRR21" Or strstr = "SRR22" Or strstr = "SRR23" Then

            ' Same layout as the group above plus the fine transaction (MenuItem4, MnuFine). Head
            ' creation, advance, add and the advance report stay hidden.
            MainForm.MenuItem14.Visible = True
            MainForm.MnuDeletedReportS.Visible = True
            MainForm.MnuFile.Visible = True
            MainForm.MnuClear.Visible = True
            MainForm.m1.Visible = True
            MainForm.MnuLogin.Visible = True
            MainForm.m2.Visible = True
            MainForm.MnuYearSelect.Visible = True
            MainForm.m3.Visible = True
            MainForm.MnuDataBaseUtility.Visible = True
            MainForm.m4.Visible = True
            MainForm.MnuOperatorLogRelease.Visible = True
            MainForm.MenuItem113.Visible = True
            MainForm.MnuSetup.Visible = True
            MainForm.MenuItem152.Visible = True
            MainForm.MnuSMS.Visible = True
            MainForm.MenuItem16.Visible = True
            MainForm.MnuExit.Visible = True
            MainForm.MnuGeneralMaster.Visible = True
            MainForm.MnuGeneral.Visible = True
            MainForm.MnuSecurityMaster.Visible = True
            MainForm.m42.Visible = True
            MainForm.MnuParamControl.Visible = True
            MainForm.MenuItem80.Visible = True
            MainForm.MnuCashCounter.Visible = True
            MainForm.MenuItem81.Visible = True
            MainForm.MnuBankMaster.Visible = True
            MainForm.M41.Visible = True
            MainForm.MnuStaff.Visible = True
            MainForm.MnuOperator.Visible = True
            MainForm.MenuItem10.Visible = True
            MainForm.MnuDepartment.Visible = True
            MainForm.MenuItem230.Visible = True
            MainForm.MnuDesignation.Visible = True
            MainForm.MenuItem9.Visible = True
            MainForm.MnuOperDepartment.Visible = True
            MainForm.m45.Visible = True
            MainForm.MnuSalaryMaster.Visible = True
            MainForm.MnuTransaction.Visible = True
            MainForm.MnuAttendanceTransactions.Visible = True
            ' With this pair, the transaction items shown for these codes are attendance and fine,
            ' while advance and add remain hidden.
            MainForm.MenuItem4.Visible = True
            MainForm.MnuFine.Visible = True
            MainForm.MnuReport.Visible = True
            MainForm.mnuSalary.Visible = True
            MainForm.MnuSalaryReport.Visible = True
            MainForm.MenuItem6.Visible = True
            ' Worked example: a move from SRR76 to SRR15 shows SMS and keeps fine visible. Through
            ' the reset it also hides year end, head creation, advance, add and the advance
            ' report, since this branch sets none of them.
            MainForm.MnuAttendance.Visible = True

        ElseIf strstr = "ANNAI" Or strstr = "KOVIL" Or strstr = "HOANN" Then

            ' Shows exactly the same items as the first group.
            MainForm.MenuItem14.Visible = True
            MainForm.MnuDeletedReportS.Visible = True
            MainForm.MnuFile.Visible = True
            MainForm.MnuClear.Visible = True
            MainForm.m1.Visible = True
            MainForm.MnuLogin.Visible = True
            MainForm.m2.Visible = True
            MainForm.MnuYearSelect.Visible = True
            MainForm.m3.Visible = True
            MainForm.MnuDataBaseUtility.Visible = True
            MainForm.m4.Visible = True
            MainForm.MnuOperatorLogRelease.Visible = True
            MainForm.MenuItem113.Visible = True
            MainForm.MnuSetup.Visible = True
            MainForm.MenuItem152.Visible = True
            MainForm.MnuSMS.Visible = True
            MainForm.MenuItem16.Visible = True
            MainForm.MnuExit.Visible = True
            MainForm.MnuGeneralMaster.Visible = True
            MainForm.MnuGeneral.Visible = True
            MainForm.MnuSecurityMaster.Visible = True
            MainForm.m42.Visible = True
            MainForm.MnuParamControl.Visible = True
            ' Nothing ties this list to the SKSUN branch. For the two groups to keep showing the
            ' same items, any change made here has to be repeated there as well.
            MainForm.m44.Visible = True
            MainForm.MnuHeadCreation.Visible = True
            MainForm.MenuItem80.Visible = True
            MainForm.MnuCashCounter.Visible = True
            MainForm.MenuItem81.Visible = True
            MainForm.MnuBankMaster.Visible = True
            MainForm.M41.Visible = True
            MainForm.MnuStaff.Visible = True
            MainForm.MnuOperator.Visible = True
            MainForm.MenuItem10.Visible = True
            MainForm.MnuDepartment.Visible = True
            MainForm.MenuItem230.Visible = True
            MainForm.MnuDesignation.Visible = True
            MainForm.MenuItem9.Visible = True
            MainForm.MnuOperDepartment.Visible = True
            MainForm.m45.Visible = True
            MainForm.MnuSalaryMaster.Visible = True
            MainForm.MnuTransaction.Visible = True
            MainForm.MnuAttendanceTransactions.Visible = True
            MainForm.MenuItem2.Visible = True
            MainForm.MnuAdvance.Visible = True
            MainForm.MenuItem4.Visible = True
            MainForm.MnuFine.Visible = True
            MainForm.MenuItem1.Visible = True
            MainForm.MnuAdd.Visible = True
            MainForm.MnuReport.Visible = True
            MainForm.mnuSalary.Visible = True
            MainForm.MnuSalaryReport.Visible = True
            MainForm.MenuItem6.Visible = True
            MainForm.MnuAttendance.Visible = True
            MainForm.MenuItem62.Visible = True
            MainForm.MnuAdvanceReport.Visible = True


        ElseIf strstr = "SRR34" Or strstr = "SRRM0" Or strstr = "SRRD2" Then

            ' The widest layout. Unlike the groups above, SMS (MenuItem152, MnuSMS) stays hidden.
            ' Year end, holidays, incentive, the MnuSalarys report and the full address section
            ' are shown.
            MainForm.MenuItem14.Visible = True
            MainForm.MnuDeletedReportS.Visible = True
            MainForm.MnuFile.Visible = True
            MainForm.MnuClear.Visible = True
            MainForm.m1.Visible = True
            MainForm.MnuLogin.Visible = True
            MainForm.m2.Visible = True
            MainForm.MnuYearSelect.Visible = True
            MainForm.m3.Visible = True
            MainForm.MnuDataBaseUtility.Visible = True
            MainForm.m4.Visible = True
            MainForm.MnuOperatorLogRelease.Visible = True
            MainForm.MenuItem113.Visible = True
            MainForm.MnuSetup.Visible = True
            MainForm.MenuItem16.Visible = True
            MainForm.MnuExit.Visible = True
            MainForm.MnuGeneralMaster.Visible = True
            MainForm.MnuGeneral.Visible = True
            MainForm.MnuSecurityMaster.Visible = True
            MainForm.m42.Visible = True
            MainForm.MnuParamControl.Visible = True
            MainForm.m44.Visible = True
            MainForm.MnuHeadCreation.Visible = True
            MainForm.MenuItem80.Visible = True
            MainForm.MnuCashCounter.Visible = True
            MainForm.MenuItem81.Visible = True
            MainForm.MnuBankMaster.Visible = True
            MainForm.M41.Visible = True
            MainForm.MnuStaff.Visible = True
            MainForm.MnuOperator.Visible = True
            ' No branch ever sets MenuItem3 or MnuStaffDetails to True, so staff details stay
            ' hidden for every code.
            MainForm.MenuItem3.Visible = False
            MainForm.MnuStaffDetails.Visible = False
            MainForm.MenuItem10.Visible = True
            MainForm.MnuDepartment.Visible = True
            MainForm.MenuItem230.Visible = True
            MainForm.MnuDesignation.Visible = True
            MainForm.MenuItem9.Visible = True
            MainForm.MnuOperDepartment.Visible = True
            MainForm.m45.Visible = True
            ' Year end (MenuItem65, MnuYearEnd) is shown only in this branch and the ones after
            ' it; the first four groups keep it hidden.
            MainForm.MenuItem65.Visible = True
            MainForm.MnuYearEnd.Visible = True
            MainForm.MnuSalaryMaster.Visible = True
            MainForm.MnuTransaction.Visible = True
            MainForm.MnuAttendanceTransactions.Visible = True
            ' Advance, fine and add are all shown here, the same trio as in the first group.
            ' Holidays and incentive are added between fine and add.
            MainForm.MenuItem2.Visible = True
            MainForm.MnuAdvance.Visible = True
            MainForm.MenuItem4.Visible = True
            MainForm.MnuFine.Visible = True
            ' Holidays is shown only for this group, SRR50 and SRR74.
            MainForm.MenuItem8.Visible = True
            MainForm.MnuHolidays.Visible = True
            ' Incentive is shown only for this group, SRR50 and SRRA2.
            MainForm.MenuItem12.Visible = True
            MainForm.MnuIncentive.Visible = True
            MainForm.MenuItem1.Visible = True
            MainForm.MnuAdd.Visible = True
            MainForm.MnuReport.Visible = True
            MainForm.mnuSalary.Visible = True
            MainForm.MnuSalaryReport.Visible = True
            MainForm.MenuItem6.Visible = True
            MainForm.MnuAttendance.Visible = True
            ' MnuSalarys is shown only for this group and SRR50.
            MainForm.MenuItem13.Visible = True
            MainForm.MnuSalarys.Visible = True
            MainForm.MenuItem62.Visible = True
            MainForm.MnuAdvanceReport.Visible = True
            ' Only this branch shows the customer entry and the address reports with their
            ' per-field listings. SRR55 and SRR74 show just the address master with area and city.
            MainForm.MnuAddress.Visible = True
            MainForm.MnuAddressMaster.Visible = True
            MainForm.MnuCustomer.Visible = True
            MainForm.MnuAddressReport.Visible = True
            MainForm.MnuNameWise.Visible = True
            MainForm.MnuSofWise.Visible = True
            MainForm.MnuCofWise.Visible = True
            MainForm.MnuDoorNoWise.Visible = True
            MainForm.MnuAddress1Wise.Visible = True
            MainForm.MnuAddress2Wise.Visible = True
            MainForm.MnuAddress3Wise.Visible = True
            ' Only the per-field reports MnuAreaWise and MnuCityWise are set here. MnuArea, m52
            ' and MnuCity, which SRR55 and SRR74 show, are not assigned in this branch, so they
            ' keep whatever state they had before this call.
            MainForm.MnuAreaWise.Visible = True
            MainForm.MnuCityWise.Visible = True
            MainForm.MnuPhoneNoWise.Visible = True
            MainForm.MnuCellNoWise.Visible = True
            ' MnuCategoryWise is shown here, but this branch does not assign MnuCategory, which is
            ' a separate member. Only the SRR74 branch touches MnuCategory.
            MainForm.MnuCategoryWise.Visible = True
            MainForm.MnuWeddingDateWise.Visible = True
            MainForm.MnuBirthDateWise.Visible = True
            MainForm.MnuWedBirthReport.Visible = True
            MainForm.MnuPersonalDetails.Visible = True

        ElseIf strstr = "SRR50" Then

            ' Same as the SRR34 group without any address items. Year end, holidays, incentive and
            ' MnuSalarys are shown; SMS is hidden.
            MainForm.MenuItem14.Visible = True
            MainForm.MnuDeletedReportS.Visible = True
            MainForm.MnuFile.Visible = True
            MainForm.MnuClear.Visible = True
            MainForm.m1.Visible = True
            MainForm.MnuLogin.Visible = True
            MainForm.m2.Visible = True
            MainForm.MnuYearSelect.Visible = True
            MainForm.m3.Visible = True
            MainForm.MnuDataBaseUtility.Visible = True
            MainForm.m4.Visible = True
            MainForm.MnuOperatorLogRelease.Visible = True
            MainForm.MenuItem113.Visible = True
            MainForm.MnuSetup.Visible = True
            MainForm.MenuItem16.Visible = True
            MainForm.MnuExit.Visible = True
            MainForm.MnuGeneralMaster.Visible = True
            MainForm.MnuGeneral.Visible = True
            MainForm.MnuSecurityMaster.Visible = True
            MainForm.m42.Visible = True
            MainForm.MnuParamControl.Visible = True
            MainForm.m44.Visible = True
            MainForm.MnuHeadCreation.Visible = True
            MainForm.MenuItem80.Visible = True
            MainForm.MnuCashCounter.Visible = True
            MainForm.MenuItem81.Visible = True
            MainForm.MnuBankMaster.Visible = True
            MainForm.M41.Visible = True
            MainForm.MnuStaff.Visible = True
            MainForm.MnuOperator.Visible = True
            MainForm.MenuItem3.Visible = False
            MainForm.MnuStaffDetails.Visible = False
            MainForm.MenuItem10.Visible = True
            MainForm.MnuDepartment.Visible = True
            MainForm.MenuItem230.Visible = True
            MainForm.MnuDesignation.Visible = True
            MainForm.MenuItem9.Visible = True
            MainForm.MnuOperDepartment.Visible = True
            MainForm.m45.Visible = True
            MainForm.MenuItem65.Visible = True
            MainForm.MnuYearEnd.Visible = True
            MainForm.MnuSalaryMaster.Visible = True
            MainForm.MnuTransaction.Visible = True
            MainForm.MnuAttendanceTransactions.Visible = True
            MainForm.MenuItem2.Visible = True
            MainForm.MnuAdvance.Visible = True
            MainForm.MenuItem4.Visible = True
            MainForm.MnuFine.Visible = True
            ' Holidays is shown here and in SRR74, but with different companions. SRR50 pairs it
            ' with incentive and MnuSalarys, while SRR74 pairs it with staff shifts, permission
            ' leave and the address master.
            MainForm.MenuItem8.Visible = True
            MainForm.MnuHolidays.Visible = True
            MainForm.MenuItem12.Visible = True
            MainForm.MnuIncentive.Visible = True
            MainForm.MenuItem1.Visible = True
            MainForm.MnuAdd.Visible = True
            MainForm.MnuReport.Visible = True
            MainForm.mnuSalary.Visible = True
            MainForm.MnuSalaryReport.Visible = True
            MainForm.MenuItem6.Visible = True
            MainForm.MnuAttendance.Visible = True
            MainForm.MenuItem13.Visible = True
            MainForm.MnuSalarys.Visible = True
            MainForm.MenuItem62.Visible = True
            ' A move from SRR34 to SRR50 changes only the address section, which the reset hides
            ' and this branch never shows again. MnuArea, m52 and MnuCity are left as they were
            ' either way.
            MainForm.MnuAdvanceReport.Visible = True

        ElseIf strstr = "SRRA2" Then

            ' Same as SRR76 plus incentive (MenuItem12, MnuIncentive). Holidays and MnuSalarys
            ' stay hidden.
            MainForm.MenuItem14.Visible = True
            MainForm.MnuDeletedReportS.Visible = True
            MainForm.MnuFile.Visible = True
            MainForm.MnuClear.Visible = True
            MainForm.m1.Visible = True
            MainForm.MnuLogin.Visible = True
            MainForm.m2.Visible = True
            MainForm.MnuYearSelect.Visible = True
            MainForm.m3.Visible = True
            MainForm.MnuDataBaseUtility.Visible = True
            MainForm.m4.Visible = True
            MainForm.MnuOperatorLogRelease.Visible = True
            MainForm.MenuItem113.Visible = True
            MainForm.MnuSetup.Visible = True
            MainForm.MenuItem16.Visible = True
            MainForm.MnuExit.Visible = True
            MainForm.MnuGeneralMaster.Visible = True
            MainForm.MnuGeneral.Visible = True
            MainForm.MnuSecurityMaster.Visible = True
            MainForm.m42.Visible = True
            MainForm.MnuParamControl.Visible = True
            MainForm.m44.Visible = True
            MainForm.MnuHeadCreation.Visible = True
            MainForm.MenuItem80.Visible = True
            MainForm.MnuCashCounter.Visible = True
            MainForm.MenuItem81.Visible = True
            MainForm.MnuBankMaster.Visible = True
            MainForm.M41.Visible = True
            MainForm.MnuStaff.Visible = True
            MainForm.MnuOperator.Visible = True
            MainForm.MenuItem3.Visible = False
            MainForm.MnuStaffDetails.Visible = False
            MainForm.MenuItem10.Visible = True
            MainForm.MnuDepartment.Visible = True
            MainForm.MenuItem230.Visible = True
            MainForm.MnuDesignation.Visible = True
            MainForm.MenuItem9.Visible = True
            MainForm.MnuOperDepartment.Visible = True
            MainForm.m45.Visible = True
            MainForm.MenuItem65.Visible = True
            MainForm.MnuYearEnd.Visible = True
            MainForm.MnuSalaryMaster.Visible = True
            MainForm.MnuTransaction.Visible = True
            MainForm.MnuAttendanceTransactions.Visible = True
            MainForm.MenuItem2.Visible = True
            MainForm.MnuAdvance.Visible = True
            MainForm.MenuItem4.Visible = True
            MainForm.MnuFine.Visible = True
            MainForm.MenuItem12.Visible = True
            MainForm.MnuIncentive.Visible = True
            MainForm.MenuItem1.Visible = True
            MainForm.MnuAdd.Visible = True
            MainForm.MnuReport.Visible = True
            MainForm.mnuSalary.Visible = True
            MainForm.MnuSalaryReport.Visible = True
            MainForm.MenuItem6.Visible = True
            MainForm.MnuAttendance.Visible = True
            MainForm.MenuItem62.Visible = True
            ' Trace: company("SRRA2") fails every condition from SKSUN through SRR50 before it
            ' matches here. Its layout therefore comes only from this branch laid over the reset.
            MainForm.MnuAdvanceReport.Visible = True

        ElseIf strstr = "SRR76" Then

            ' This is the base layout for the later single-code branches: year end, plus advance,
            ' fine and add with the advance report. SMS, holidays, incentive, shifts and address
            ' items stay hidden. SRR54 and KPAYR show exactly the same set.
            MainForm.MenuItem14.Visible = True
            MainForm.MnuDeletedReportS.Visible = True
            MainForm.MnuFile.Visible = True
            MainForm.MnuClear.Visible = True
            MainForm.m1.Visible = True
            MainForm.MnuLogin.Visible = True
            MainForm.m2.Visible = True
            MainForm.MnuYearSelect.Visible = True
            MainForm.m3.Visible = True
            MainForm.MnuDataBaseUtility.Visible = True
            MainForm.m4.Visible = True
            MainForm.MnuOperatorLogRelease.Visible = True
            MainForm.MenuItem113.Visible = True
            MainForm.MnuSetup.Visible = True
            MainForm.MenuItem16.Visible = True
            MainForm.MnuExit.Visible = True
            MainForm.MnuGeneralMaster.Visible = True
            MainForm.MnuGeneral.Visible = True
            MainForm.MnuSecurityMaster.Visible = True
            MainForm.m42.Visible = True
            MainForm.MnuParamControl.Visible = True
            MainForm.m44.Visible = True
            MainForm.MnuHeadCreation.Visible = True
            MainForm.MenuItem80.Visible = True
            MainForm.MnuCashCounter.Visible = True
            MainForm.MenuItem81.Visible = True
            MainForm.MnuBankMaster.Visible = True
            MainForm.M41.Visible = True
            MainForm.MnuStaff.Visible = True
            MainForm.MnuOperator.Visible = True
            MainForm.MenuItem3.Visible = False
            MainForm.MnuStaffDetails.Visible = False
            MainForm.MenuItem10.Visible = True
            MainForm.MnuDepartment.Visible = True
            MainForm.MenuItem230.Visible = True
            MainForm.MnuDesignation.Visible = True
            MainForm.MenuItem9.Visible = True
            MainForm.MnuOperDepartment.Visible = True
            MainForm.m45.Visible = True
            ' Compared with SKSUN, this layout trades SMS for year end. Every other item set True
            ' here is also set True by the first group.
            MainForm.MenuItem65.Visible = True
            MainForm.MnuYearEnd.Visible = True
            MainForm.MnuSalaryMaster.Visible = True
            MainForm.MnuTransaction.Visible = True
            MainForm.MnuAttendanceTransactions.Visible = True
            MainForm.MenuItem2.Visible = True
            MainForm.MnuAdvance.Visible = True
            MainForm.MenuItem4.Visible = True
            MainForm.MnuFine.Visible = True
            MainForm.MenuItem1.Visible = True
            MainForm.MnuAdd.Visible = True
            MainForm.MnuReport.Visible = True
            MainForm.mnuSalary.Visible = True
            MainForm.MnuSalaryReport.Visible = True
            MainForm.MenuItem6.Visible = True
            MainForm.MnuAttendance.Visible = True
            MainForm.MenuItem62.Visible = True
            MainForm.MnuAdvanceReport.Visible = True

        ElseIf strstr = "SRR55" Then

            ' Adds three things to the SRR76 layout: staff shifts (MenuItem7, MnuStaffShifts),
            ' permission leave (MenuItem5, MnuPermissionLeave), and the address master with area
            ' and city. Holidays stays hidden here.
            MainForm.MenuItem14.Visible = True
            MainForm.MnuDeletedReportS.Visible = True
            MainForm.MnuFile.Visible = True
            MainForm.MnuClear.Visible = True
            MainForm.m1.Visible = True
            MainForm.MnuLogin.Visible = True
            MainForm.m2.Visible = True
            MainForm.MnuYearSelect.Visible = True
            MainForm.m3.Visible = True
            MainForm.MnuDataBaseUtility.Visible = True
            MainForm.m4.Visible = True
            MainForm.MnuOperatorLogRelease.Visible = True
            MainForm.MenuItem113.Visible = True
            MainForm.MnuSetup.Visible = True
            MainForm.MenuItem16.Visible = True
            MainForm.MnuExit.Visible = True
            MainForm.MnuGeneralMaster.Visible = True
            MainForm.MnuGeneral.Visible = True
            MainForm.MnuSecurityMaster.Visible = True
            MainForm.m42.Visible = True
            MainForm.MnuParamControl.Visible = True
            MainForm.m44.Visible = True
            MainForm.MnuHeadCreation.Visible = True
            MainForm.MenuItem80.Visible = True
            MainForm.MnuCashCounter.Visible = True
            MainForm.MenuItem81.Visible = True
            MainForm.MnuBankMaster.Visible = True
            MainForm.M41.Visible = True
            MainForm.MnuStaff.Visible = True
            MainForm.MnuOperator.Visible = True
            MainForm.MenuItem3.Visible = False
            MainForm.MnuStaffDetails.Visible = False
            MainForm.MenuItem10.Visible = True
            MainForm.MnuDepartment.Visible = True
            MainForm.MenuItem230.Visible = True
            MainForm.MnuDesignation.Visible = True
            MainForm.MenuItem9.Visible = True
            MainForm.MnuOperDepartment.Visible = True
            MainForm.m45.Visible = True
            MainForm.MenuItem65.Visible = True
            MainForm.MnuYearEnd.Visible = True
            MainForm.MnuSalaryMaster.Visible = True
            ' Staff shifts and permission leave are shown only for SRR55 and SRR74.
            MainForm.MenuItem7.Visible = True
            MainForm.MnuStaffShifts.Visible = True
            MainForm.MnuTransaction.Visible = True
            MainForm.MnuAttendanceTransactions.Visible = True
            MainForm.MenuItem2.Visible = True
            MainForm.MnuAdvance.Visible = True
            MainForm.MenuItem4.Visible = True
            MainForm.MnuFine.Visible = True
            MainForm.MenuItem5.Visible = True
            MainForm.MnuPermissionLeave.Visible = True
            MainForm.MenuItem1.Visible = True
            MainForm.MnuAdd.Visible = True
            MainForm.MnuReport.Visible = True
            MainForm.mnuSalary.Visible = True
            MainForm.MnuSalaryReport.Visible = True
            MainForm.MenuItem6.Visible = True
            MainForm.MnuAttendance.Visible = True
            MainForm.MenuItem62.Visible = True
            MainForm.MnuAdvanceReport.Visible = True
            ' A call with SRR55 after SRR34 keeps MnuAddress and MnuAddressMaster visible, because
            ' the reset hides them and these two lines switch them back on. The customer entry and
            ' the address reports stay hidden.
            MainForm.MnuAddress.Visible = True
            MainForm.MnuAddressMaster.Visible = True
            ' MnuArea, m52 and MnuCity are not in the reset list, and nothing in this function
            ' hides them. Once a call with SRR55 or SRR74 shows them, a later call with another
            ' code leaves them visible.
            MainForm.MnuArea.Visible = True
            MainForm.m52.Visible = True
            MainForm.MnuCity.Visible = True

        ElseIf strstr = "SRR74" Then

            ' Same as SRR55 plus holidays (MenuItem8, MnuHolidays), with MnuCategory hidden.
            MainForm.MenuItem14.Visible = True
            MainForm.MnuDeletedReportS.Visible = True
            ' MnuCategory is touched only here and is not in the reset list, so for every other
            ' code it keeps whatever visibility it already had.
            MainForm.MnuCategory.Visible = False
            MainForm.MnuFile.Visible = True
            MainForm.MnuClear.Visible = True
            MainForm.m1.Visible = True
            MainForm.MnuLogin.Visible = True
            MainForm.m2.Visible = True
            MainForm.MnuYearSelect.Visible = True
            MainForm.m3.Visible = True
            MainForm.MnuDataBaseUtility.Visible = True
            MainForm.m4.Visible = True
            MainForm.MnuOperatorLogRelease.Visible = True
            MainForm.MenuItem113.Visible = True
            MainForm.MnuSetup.Visible = True
            MainForm.MenuItem16.Visible = True
            MainForm.MnuExit.Visible = True
            MainForm.MnuGeneralMaster.Visible = True
            MainForm.MnuGeneral.Visible = True
            MainForm.MnuSecurityMaster.Visible = True
            MainForm.m42.Visible = True
            MainForm.MnuParamControl.Visible = True
            MainForm.m44.Visible = True
            MainForm.MnuHeadCreation.Visible = True
            MainForm.MenuItem80.Visible = True
            MainForm.MnuCashCounter.Visible = True
            MainForm.MenuItem81.Visible = True
            MainForm.MnuBankMaster.Visible = True
            MainForm.M41.Visible = True
            MainForm.MnuStaff.Visible = True
            MainForm.MnuOperator.Visible = True
            MainForm.MenuItem3.Visible = False
            MainForm.MnuStaffDetails.Visible = False
            MainForm.MenuItem10.Visible = True
            MainForm.MnuDepartment.Visible = True
            MainForm.MenuItem230.Visible = True
            MainForm.MnuDesignation.Visible = True
            MainForm.MenuItem9.Visible = True
            MainForm.MnuOperDepartment.Visible = True
            MainForm.m45.Visible = True
            MainForm.MenuItem65.Visible = True
            MainForm.MnuYearEnd.Visible = True
            MainForm.MnuSalaryMaster.Visible = True
            MainForm.MenuItem7.Visible = True
            MainForm.MnuStaffShifts.Visible = True
            MainForm.MnuTransaction.Visible = True
            MainForm.MnuAttendanceTransactions.Visible = True
            MainForm.MenuItem2.Visible = True
            MainForm.MnuAdvance.Visible = True
            MainForm.MenuItem4.Visible = True
            MainForm.MnuFine.Visible = True
            MainForm.MenuItem5.Visible = True
            MainForm.MnuPermissionLeave.Visible = True
            MainForm.MenuItem8.Visible = True
            MainForm.MnuHolidays.Visible = True
            MainForm.MenuItem1.Visible = True
            MainForm.MnuAdd.Visible = True
            MainForm.MnuReport.Visible = True
            MainForm.mnuSalary.Visible = True
            MainForm.MnuSalaryReport.Visible = True
            MainForm.MenuItem6.Visible = True
            MainForm.MnuAttendance.Visible = True
            MainForm.MenuItem62.Visible = True
            MainForm.MnuAdvanceReport.Visible = True
            MainForm.MnuAddress.Visible = True
            MainForm.MnuAddressMaster.Visible = True
            MainForm.MnuArea.Visible = True
            MainForm.m52.Visible = True
            ' Calling company("SRR74") and then company("SRR55") gives the same menu as SRR55
            ' after any other code, except that MnuCategory stays hidden from the SRR74 call.
            MainForm.MnuCity.Visible = True

        ElseIf strstr = "SRR54" Then

            ' Same set as SRR76.
            MainForm.MenuItem14.Visible = True
            MainForm.MnuDeletedReportS.Visible = True
            MainForm.MnuFile.Visible = True
            MainForm.MnuClear.Visible = True
            MainForm.m1.Visible = True
            MainForm.MnuLogin.Visible = True
            MainForm.m2.Visible = True
            MainForm.MnuYearSelect.Visible = True
            MainForm.m3.Visible = True
            MainForm.MnuDataBaseUtility.Visible = True
            MainForm.m4.Visible = True
            MainForm.MnuOperatorLogRelease.Visible = True
            MainForm.MenuItem113.Visible = True
            MainForm.MnuSetup.Visible = True
            MainForm.MenuItem16.Visible = True
            MainForm.MnuExit.Visible = True
            MainForm.MnuGeneralMaster.Visible = True
            MainForm.MnuGeneral.Visible = True
            MainForm.MnuSecurityMaster.Visible = True
            MainForm.m42.Visible = True
            MainForm.MnuParamControl.Visible = True
            MainForm.m44.Visible = True
            MainForm.MnuHeadCreation.Visible = True
            MainForm.MenuItem80.Visible = True
            MainForm.MnuCashCounter.Visible = True
            MainForm.MenuItem81.Visible = True
            MainForm.MnuBankMaster.Visible = True
            MainForm.M41.Visible = True
            MainForm.MnuStaff.Visible = True
            MainForm.MnuOperator.Visible = True
            MainForm.MenuItem3.Visible = False
            MainForm.MnuStaffDetails.Visible = False
            MainForm.MenuItem10.Visible = True
            MainForm.MnuDepartment.Visible = True
            MainForm.MenuItem230.Visible = True
            MainForm.MnuDesignation.Visible = True
            MainForm.MenuItem9.Visible = True
            MainForm.MnuOperDepartment.Visible = True
            MainForm.m45.Visible = True
            MainForm.MenuItem65.Visible = True
            MainForm.MnuYearEnd.Visible = True
            MainForm.MnuSalaryMaster.Visible = True
            MainForm.MnuTransaction.Visible = True
            MainForm.MnuAttendanceTransactions.Visible = True
            MainForm.MenuItem2.Visible = True
            MainForm.MnuAdvance.Visible = True
            MainForm.MenuItem4.Visible = True
            MainForm.MnuFine.Visible = True
            MainForm.MenuItem1.Visible = True
            MainForm.MnuAdd.Visible = True
            MainForm.MnuReport.Visible = True
            MainForm.mnuSalary.Visible = True
            MainForm.MnuSalaryReport.Visible = True
            MainForm.MenuItem6.Visible = True
            MainForm.MnuAttendance.Visible = True
            MainForm.MenuItem62.Visible = True
            MainForm.MnuAdvanceReport.Visible = True

        ElseIf strstr = "KPAYR" Then

            ' Same set as SRR76 and SRR54.
            MainForm.MenuItem14.Visible = True
            MainForm.MnuDeletedReportS.Visible = True
            MainForm.MnuFile.Visible = True
            MainForm.MnuClear.Visible = True
            MainForm.m1.Visible = True
            MainForm.MnuLogin.Visible = True
            MainForm.m2.Visible = True
            MainForm.MnuYearSelect.Visible = True
            MainForm.m3.Visible = True
            MainForm.MnuDataBaseUtility.Visible = True
            MainForm.m4.Visible = True
            MainForm.MnuOperatorLogRelease.Visible = True
            MainForm.MenuItem113.Visible = True
            MainForm.MnuSetup.Visible = True
            MainForm.MenuItem16.Visible = True
            MainForm.MnuExit.Visible = True
            MainForm.MnuGeneralMaster.Visible = True
            MainForm.MnuGeneral.Visible = True
            MainForm.MnuSecurityMaster.Visible = True
            MainForm.m42.Visible = True
            MainForm.MnuParamControl.Visible = True
            MainForm.m44.Visible = True
            MainForm.MnuHeadCreation.Visible = True
            MainForm.MenuItem80.Visible = True
            MainForm.MnuCashCounter.Visible = True
            MainForm.MenuItem81.Visible = True
            MainForm.MnuBankMaster.Visible = True
            MainForm.M41.Visible = True
            MainForm.MnuStaff.Visible = True
            MainForm.MnuOperator.Visible = True
            MainForm.MenuItem3.Visible = False
            MainForm.MnuStaffDetails.Visible = False
            MainForm.MenuItem10.Visible = True
            MainForm.MnuDepartment.Visible = True
            MainForm.MenuItem230.Visible = True
            MainForm.MnuDesignation.Visible = True
            MainForm.MenuItem9.Visible = True
            MainForm.MnuOperDepartment.Visible = True
            MainForm.m45.Visible = True
            MainForm.MenuItem65.Visible = True
            MainForm.MnuYearEnd.Visible = True
            MainForm.MnuSalaryMaster.Visible = True
            MainForm.MnuTransaction.Visible = True
            MainForm.MnuAttendanceTransactions.Visible = True
            MainForm.MenuItem2.Visible = True
            MainForm.MnuAdvance.Visible = True
            MainForm.MenuItem4.Visible = True
            MainForm.MnuFine.Visible = True
            MainForm.MenuItem1.Visible = True
            MainForm.MnuAdd.Visible = True
            MainForm.MnuReport.Visible = True
            MainForm.mnuSalary.Visible = True
            MainForm.MnuSalaryReport.Visible = True
            MainForm.MenuItem6.Visible = True
            MainForm.MnuAttendance.Visible = True
            MainForm.MenuItem62.Visible = True
            MainForm.MnuAdvanceReport.Visible = True
        ElseIf strstr = "ANNA0" Then

            ' Like SRR76 but without the fine transaction (MenuItem4, MnuFine). It is also the
            ' only layout that shows bank account details.
            MainForm.MenuItem14.Visible = True
            MainForm.MnuDeletedReportS.Visible = True
            MainForm.MnuFile.Visible = True
            MainForm.MnuClear.Visible = True
            MainForm.m1.Visible = True
            MainForm.MnuLogin.Visible = True
            MainForm.m2.Visible = True
            MainForm.MnuYearSelect.Visible = True
            MainForm.m3.Visible = True
            MainForm.MnuDataBaseUtility.Visible = True
            MainForm.m4.Visible = True
            MainForm.MnuOperatorLogRelease.Visible = True
            MainForm.MenuItem113.Visible = True
            MainForm.MnuSetup.Visible = True
            MainForm.MenuItem16.Visible = True
            MainForm.MnuExit.Visible = True
            MainForm.MnuGeneralMaster.Visible = True
            MainForm.MnuGeneral.Visible = True
            MainForm.MnuSecurityMaster.Visible = True
            MainForm.m42.Visible = True
            MainForm.MnuParamControl.Visible = True
            MainForm.m44.Visible = True
            MainForm.MnuHeadCreation.Visible = True
            ' MenuItem11 and MnuAcBankDetails are shown for ANNA0 alone.
            MainForm.MenuItem11.Visible = True
            MainForm.MnuAcBankDetails.Visible = True
            MainForm.MenuItem80.Visible = True
            MainForm.MnuCashCounter.Visible = True
            MainForm.MenuItem81.Visible = True
            MainForm.MnuBankMaster.Visible = True
            MainForm.M41.Visible = True
            MainForm.MnuStaff.Visible = True
            MainForm.MnuOperator.Visible = True
            MainForm.MenuItem3.Visible = False
            MainForm.MnuStaffDetails.Visible = False
            MainForm.MenuItem10.Visible = True
            MainForm.MnuDepartment.Visible = True
            MainForm.MenuItem230.Visible = True
            MainForm.MnuDesignation.Visible = True
            MainForm.MenuItem9.Visible = True
            MainForm.MnuOperDepartment.Visible = True
            MainForm.m45.Visible = True
            MainForm.MenuItem65.Visible = True
            MainForm.MnuYearEnd.Visible = True
            MainForm.MnuSalaryMaster.Visible = True
            MainForm.MnuTransaction.Visible = True
            MainForm.MnuAttendanceTransactions.Visible = True
            MainForm.MenuItem2.Visible = True
            MainForm.MnuAdvance.Visible = True
            MainForm.MenuItem1.Visible = True
            MainForm.MnuAdd.Visible = True
            MainForm.MnuReport.Visible = True
            MainForm.mnuSalary.Visible = True
            MainForm.MnuSalaryReport.Visible = True
            MainForm.MenuItem6.Visible = True
            MainForm.MnuAttendance.Visible = True
            MainForm.MenuItem62.Visible = True
            ' Like every branch, this one ends with a plain assignment and neither calls out nor
            ' reads any value. The resulting layout depends only on strstr, plus the state that
            ' earlier calls left on MnuArea, m52, MnuCity and MnuCategory.
            MainForm.MnuAdvanceReport.Visible = True
        End If

        ' Reached on every path, matched or not, so the caller always gets True unless an
        ' exception is raised.
        company = True
    End Function
End Module
