' Drives the sub-group combo box on the account master form. Entering and leaving the box call
' BackColorSk with 1 and 0, and Enter moves focus onward after a length check. F1 reloads the list
' from AcHeadMaster for the chosen group, plus fixed default names, then opens the dropdown.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports EBizClasses
Imports System.DateTime
Imports System.Drawing.Printing

Partial Public Class FrmAcMaster
    Inherits System.Windows.Forms.Form

    Private Sub CboSubGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubGroup.Enter
        Call BackColorSk((sender), 1)
    End Sub

    ''' <summary>
    ''' Enter and F1 are handled separately. Other keys do nothing.
    ''' </summary>
    Private Sub CboSubGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubGroup.KeyDown
        Dim str As String
        If e.KeyCode = Keys.Enter Then

            ' Trimmed text over 50 characters stops here with a message, and focus stays on the
            ' box.
            If Len(Trim(CboSubGroup.Text)) > 50 Then
                MsgBox("Not Allow More than 50 Characters")
                Exit Sub
            End If
            ' With a blank sub-group the user goes back to salutation. Otherwise the user goes on
            ' to sub-ledger.
            If Trim(CboSubGroup.Text) = "" Then CboSalutation.Focus() Else CboSubLedger.Focus()
            ' For these company codes the focus set just above is overridden and the user lands on
            ' TxtName.
            If UCase(Trim(conset.compcode)) = "SRR50" Or UCase(Trim(conset.compcode)) = "SRR75" Or UCase(Trim(conset.compcode)) = "SRR49" Or UCase(Trim(conset.compcode)) = "SRR68" Then
                TxtName.Focus()
            End If
            ' Jumps to the end so the F1 branch below is not also checked.
            GoTo 100
        End If

        If e.KeyCode = Keys.F1 Then
            ' Single quotes in the group text are doubled to keep the SQL literal intact. Rows
            ' with de = 'Y' are left out, and a null de counts as not 'Y'.
            str = "select distinct AcSubgroup Name from AcHeadMaster where isnull(de,'')<>'Y' and AcGroup='" & Replace(Trim(CboGroup.Text), "'", "''") & "' "

            ' The group text must match one of these five names exactly. Any other group lists
            ' only names already stored. UNION merges a stored name that equals a default, so it
            ' shows once.
            If Trim(CboGroup.Text) = "ASSETS" Then
                str = str & " Union Select 'BANK ACCOUNTS' AcSubgroup"
                str = str & " Union Select 'CASH-IN-HAND'"
                str = str & " Union Select 'CURRENT ASSETS'"
                str = str & " Union Select 'DEPOSITS-ASSET'"
                str = str & " Union Select 'FIXED ASSETS'"
                str = str & " Union Select 'INVESTMENTS'"
                str = str & " Union Select 'LOAND AND ADVANCES-ASSET'"
                str = str & " Union Select 'STOCK-IN-HAND'"
                str = str & " Union Select 'SUNDRY DEBTORS'"
            ElseIf Trim(CboGroup.Text) = "LIABILITIES" Then
                str = str & " Union Select 'BANK OCC A/C'"
                str = str & " Union Select 'BANK OD A/C'"
                str = str & " Union Select 'CAPITAL ACCOUNT'"
                str = str & " Union Select 'CURRENT LIABILITIES'"
                str = str & " Union Select 'DUTIES AND TAXES'"
                str = str & " Union Select 'LOANS-LIABILITY'"
                str = str & " Union Select 'PROVISIONS'"
                str = str & " Union Select 'RESERVES AND SURPLUS'"
                str = str & " Union Select 'SECURED LOANS'"
                str = str & " Union Select 'SUNDRY CREDITORS'"
                str = str & " Union Select 'UN SECURED LOANS'"
            ElseIf Trim(CboGroup.Text) = "INCOMES" Then
                str = str & " Union Select 'INCOMES-DIRECT'"
                str = str & " Union Select 'INCOMES-INDIRECT'"
            ElseIf Trim(CboGroup.Text) = "EXPENSES" Then
                str = str & " Union Select 'EXPENSES-DIRECT'"
                str = str & " Union Select 'EXPENSES-INDIRECT'"
                str = str & " Union Select 'MISC.EXPENSES-ASSET'"
            ElseIf Trim(CboGroup.Text) = "TRADING" Then
                str = str & " Union Select 'PURCHASE ACCOUNTS'"
                str = str & " Union Select 'RETAINED EARNINGS'"
                str = str & " Union Select 'SALES ACCOUNTS'"
                str = str & " Union Select 'STOCK TRANSFER INWARD'"
                str = str & " Union Select 'STOCK TRANSFER OUTWARD'"
                str = str & " Union Select 'SUSPENSE A/C'"
            End If
            str = str & " ORDER BY AcSubGroup"
            ' The combo is replaced by the one FillComboBoxNormal returns. Sending F4 then opens
            ' its dropdown so the user can pick at once.
            CboSubGroup = conset.FillComboBoxNormal(CboSubGroup, str, conset.TranCon, "")
            SendKeys.Send("{f4}")
        End If
100:
    End Sub

    Private Sub CboSubGroup_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSubGroup.KeyPress

    End Sub

    Private Sub CboSubGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubGroup.Leave
        Call BackColorSk((sender), 0)
    End Sub

    Private Sub cusflx_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles cusflx.ItemMouseHover

    End Sub
End Class
