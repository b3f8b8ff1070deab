' Handles keyboard entry for an operator's personal, statutory and bank fields, and exports or
' prints the Msf grid. Each Enter and Leave handler here calls BackColorSk with 1 and 0, so a
' field is marked only while it has focus. Pressing Enter moves focus along fixed chains. One runs
' nationality, blood group, technical qualification, languages, experience, ID proof, Aadhar
' number, reference. Another runs UAN number, EPF join date, EPF number, ESI number, back to
' nationality. On a lookup field, F1 refills its list with distinct earlier entries through
' FillComboBoxNormal, then opens the drop-down.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Convert
Imports C1.Win.C1FlexGrid
Partial Public Class frmOperator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid keys: F4 saves the grid as an .xls file and opens it in Excel, P prints with preview,
    ''' and Escape hides the grid. Any other key passes through untouched.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Late-bound Excel instance. Its members are resolved at run time, so calls on it are only
        ' checked when they run.
        Dim ExlApp As Object
        If e.KeyCode = Keys.F4 Then
            Dim SFD As New SaveFileDialog
            ' Stays empty if the dialog is cancelled, and the check below then reports an invalid
            ' file.
            Dim strFile As String = ""
            SFD.Filter = "(*.xls)|*.xls"
            If SFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                strFile = SFD.FileName
            End If
            SFD.Dispose()
            ' Trim also rejects a name made only of spaces, and nothing is written in that case.
            If Trim(strFile) = "" Then MsgBox("InValid File") : Exit Sub

            ' The workbook is written before Excel is looked for, so the .xls file exists even
            ' when only the opening step fails. IncludeFixedCells keeps the fixed header rows and
            ' columns in the sheet, which is named OPERATORREPORT.
            Msf.SaveExcel(strFile, "OPERATORREPORT", FileFlags.IncludeFixedCells)

            ' CreateObject throws when no Excel automation server is registered. The catch turns
            ' that into Nothing, so the branch below shows a message rather than an unhandled
            ' error.
            Try
                ExlApp = CreateObject("Excel.Application")
            Catch ex As Exception
                ExlApp = Nothing
            End Try
            If ExlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            Else
                ' Opens the file just saved and makes Excel visible to the user. This handler does
                ' not close the instance.
                ExlApp.Workbooks.Open(strFile)
                ExlApp.Visible = True
            End If

        ElseIf e.KeyCode = Keys.P Then
            Dim strTitle As String = "OPERATOR REPORT"

            Dim Pdc As Printing.PrintDocument

            ' Page settings are changed on the grid's own print document, so they apply to the
            ' PrintGrid call below.
            Pdc = Msf.PrintParameters.PrintDocument

            With Pdc.DefaultPageSettings
                ' Forces portrait. FitToPageWidth below then scales the columns to the portrait
                ' width unless the user changes it in page setup.
                .Landscape = False
            End With

            ' The grid fills {0} and {1} in the footer with the current page and the total page
            ' count, for example "Page 2 of 5". The setup, print and preview dialogs all appear
            ' before anything is printed.
            Msf.PrintGrid("OPERATOR REPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPrintDialog Or PrintGridFlags.ShowPageSetupDialog, strTitle, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape only hides the grid; its rows are not cleared here.
            Msf.Visible = False
        End If
    End Sub

    Private Sub CboNationality_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNationality.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboNationality_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNationality.KeyDown
        ' Enter moves to blood group, and F1 reloads this field's list.
        If e.KeyCode = Keys.Enter Then
            CboBloodGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Lists each nationality once under the alias Name, which is also the sort key. Rows
            ' whose de column is 'Y' are left out, and isnull makes a null de count as not 'Y'.
            ' The field is reassigned to whatever control FillComboBoxNormal returns.
            CboNationality = FillComboBoxNormal(CboNationality, "Select distinct Nationality Name from Operator where isnull(de,'')<>'Y' Order by Name", MainCon, "")
            ' F4 sent to the focused combo box drops its list open, so the reloaded choices appear
            ' at once.
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboNationality_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboNationality.KeyPress
        ' Letters are upper-cased as they are typed; other characters pass through unchanged.
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub CboNationality_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNationality.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboNationality_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboNationality.SelectedIndexChanged

    End Sub

    Private Sub CboBloodGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBloodGroup.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBloodGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBloodGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTechnicalQualification.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Same pattern as nationality: distinct blood groups already saved on operators,
            ' skipping rows whose de is 'Y'.
            CboBloodGroup = FillComboBoxNormal(CboBloodGroup, "Select distinct BloodGroup Name from Operator where isnull(de,'')<>'Y' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboBloodGroup_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboBloodGroup.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub CboBloodGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBloodGroup.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBloodGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBloodGroup.SelectedIndexChanged

    End Sub

    Private Sub TxtReference_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtReference.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtReference_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtReference.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The next stop depends on FrameAttnd. If it is visible, focus goes to DtpFInTime.
            ' Otherwise TxtUser_Pass is emptied and focused, so any earlier text in it is lost.
            If FrameAttnd.Visible = True Then
                DtpFInTime.Focus()
            Else
                TxtUser_Pass.Text = ""
                TxtUser_Pass.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' TxtReference is refilled like the combo boxes, from distinct ReferenceDetails
            ' values, and takes whatever control FillComboBoxNormal returns.
            TxtReference = FillComboBoxNormal(TxtReference, "Select distinct ReferenceDetails Name from Operator where isnull(de,'')<>'Y' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtReference_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtReference.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtReference_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtReference.SelectedIndexChanged

    End Sub

    Private Sub TxtWorkingExperience_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWorkingExperience.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWorkingExperience_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWorkingExperience.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtIDProof.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Values come from the WorkingExperience column. Enter continues to the ID proof
            ' field.
            TxtWorkingExperience = FillComboBoxNormal(TxtWorkingExperience, "Select distinct WorkingExperience Name from Operator where isnull(de,'')<>'Y' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtWorkingExperience_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWorkingExperience.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtWorkingExperience_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWorkingExperience.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWorkingExperience_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWorkingExperience.SelectedIndexChanged

    End Sub

    Private Sub TxtTechnicalQualification_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTechnicalQualification.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTechnicalQualification_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTechnicalQualification.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLanguageKnown.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            TxtTechnicalQualification = FillComboBoxNormal(TxtTechnicalQualification, "Select distinct TechnicalQualification Name from Operator where isnull(de,'')<>'Y' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtTechnicalQualification_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTechnicalQualification.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTechnicalQualification_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTechnicalQualification.SelectedIndexChanged

    End Sub

    Private Sub TxtLanguageKnown_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLanguageKnown.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLanguageKnown_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLanguageKnown.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter goes to working experience, so qualification is followed by languages and then
            ' experience.
            TxtWorkingExperience.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            TxtLanguageKnown = FillComboBoxNormal(TxtLanguageKnown, "Select distinct LanguageKnown Name from Operator where isnull(de,'')<>'Y' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtLanguageKnown_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLanguageKnown.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtLanguageKnown_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLanguageKnown.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLanguageKnown_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLanguageKnown.SelectedIndexChanged

    End Sub

    Private Sub TxtIDProof_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIDProof.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIDProof_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIDProof.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' ID proof is followed by the Aadhar number field, which has no F1 list and no
            ' upper-casing.
            TxtAadharNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            TxtIDProof = FillComboBoxNormal(TxtIDProof, "Select distinct IDProof Name from Operator where isnull(de,'')<>'Y' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtIDProof_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIDProof.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtIDProof_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIDProof.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtIDProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIDProof.SelectedIndexChanged

    End Sub

    Private Sub TxtAadharNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAadharNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' This number field keeps the case as typed, since it has no KeyPress handler. Enter hands
    ''' over to the reference field.
    ''' </summary>
    Private Sub TxtAadharNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAadharNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtReference.Focus()
        End If
    End Sub

    Private Sub TxtAadharNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAadharNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtESINo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtESINo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtESINo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtESINo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' ESI number ends the UAN, EPF join date, EPF and ESI chain by moving to nationality.
            CboNationality.Focus()
        End If
    End Sub

    Private Sub TxtESINo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtESINo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtESINo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtESINo.TextChanged

    End Sub

    Private Sub TxtEPFNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEPFNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEPFNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEPFNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtESINo.Focus()
        End If
    End Sub

    Private Sub TxtEPFNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEPFNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEPFNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEPFNo.TextChanged

    End Sub

    Private Sub TxtUANNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUANNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtUANNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtUANNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' UAN number starts the chain that passes through the EPF join date picker.
            DtpEPFJoinDate.Focus()
        End If
    End Sub

    Private Sub TxtUANNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUANNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtUANNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUANNo.TextChanged

    End Sub

    Private Sub CboBank_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBank.SelectedIndexChanged

    End Sub

    Private Sub CboBankBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBankBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBankBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBankBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves to the bank account number.
            TxtBankAcNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Unlike the operator fields, branch names come from the Customer table. Null and
            ' empty names are filtered out, and the list is ordered by BankBranchName.
            CboBankBranch = FillComboBoxNormal(CboBankBranch, "select distinct BankBranchName Name from Customer where isnull(de,'')<>'Y' and isnull(BankBranchName,'')<>'' order by BankBranchName", MainCon, "")
            ' Lower-case {f4} names the same key for SendKeys, so the list opens as it does for
            ' the other fields.
            SendKeys.Send("{f4}")
        End If
    End Sub

    Private Sub CboBankBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBankBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBankBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBankBranch.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The date picker has no typed-text handling; Enter just moves on to the EPF number.
    ''' </summary>
    Private Sub DtpEPFJoinDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpEPFJoinDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtEPFNo.Focus()
        End If
    End Sub

    Private Sub DtpEPFJoinDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpEPFJoinDate.ValueChanged

    End Sub

End Class
