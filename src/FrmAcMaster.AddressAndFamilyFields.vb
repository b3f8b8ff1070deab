' Drives keyboard entry, highlighting and checks for the address, contact, category and
' family-detail fields of an account master form, and validates the form before saving. Each field
' passes 1 to BackColorSk when entered and 0 when left, and most KeyDown handlers move focus along
' a fixed Enter-key chain, such as TxtCo to the three address lines, then CboArea, CboCity and
' CboState. Combo boxes open their drop-down on arrival by sending F4, and F1 refills a combo
' through a conset helper. Database checks go through conset.SKDATA with single quotes doubled in
' user text. CmdSave_Click runs its checks in a fixed order and calls Save only if every check
' passes.
Imports System.Data.SqlClient
Partial Public Class FrmAcMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leave passes 0 and Enter passes 1 to BackColorSk; every field with handlers here keeps that
    ''' pairing, so a new field needs both handlers to match.
    ''' </summary>
    Private Sub TxtName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.Leave
        ' The extra parentheses around eventSender make VB pass a copy of the reference, so
        ' BackColorSk cannot replace the handler's variable even if its parameter is ByRef.
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub TxtDealerSeal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDealerSeal.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub TxtName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.Enter
        BackColorSk((eventSender), 1)
    End Sub
    Private Sub TxtDealerSeal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDealerSeal.Enter
        BackColorSk((eventSender), 1)
    End Sub

    Private Sub TxtCo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCo.KeyDown
        ' Enter steps to the next field in entry order.
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyCode excludes modifier flags, so Shift+Enter or Ctrl+Enter also advances; the value
        ' fits in a Short because key codes stay below 256.
        If KeyCode = Keys.Enter Then
            TxtDoorNo.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Part of the address chain TxtCo, TxtDoorNo, TxtAddress1, TxtAddress2, TxtAddress3, CboArea,
    ''' CboCity, CboState; changing one target reorders entry for every later field.
    ''' </summary>
    Private Sub TxtDoorNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDoorNo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = Keys.Enter Then
            TxtAddress1.Focus()
        End If
    End Sub

    Private Sub TxtAddress1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = Keys.Enter Then
            TxtAddress2.Focus()
        End If
    End Sub


    Private Sub TxtAddress2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = Keys.Enter Then
            TxtAddress3.Focus()
        End If
    End Sub


    Private Sub TxtAddress3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = Keys.Enter Then
            ' Moving to CboArea raises its Enter handler, which highlights it and opens its
            ' drop-down.
            CboArea.Focus()
        End If
    End Sub

    ''' <summary>
    ''' F1 refills the area list and opens it; Enter looks up a non-blank area and copies its
    ''' pincode before moving to CboCity, while an unknown area shows a message and keeps focus
    ''' here.
    ''' </summary>
    Private Sub CboArea_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboArea.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim DR As SqlDataReader
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            ' CboArea is bound with Handles, so assigning whatever AreaBox returns moves these
            ' event handlers to that returned combo.
            CboArea = conset.AreaBox(CboArea)
            CboArea.Focus()
            ' F4 is the Windows shortcut that opens the focused combo's drop-down list.
            System.Windows.Forms.SendKeys.Send("{f4}")
        End If
        If KeyCode = Keys.Enter Then
            ' A blank area skips the lookup entirely and still moves on to CboCity.
            If Trim(CboArea.Text) <> "" Then
                ' Doubling quotes keeps the text inside the SQL literal, so an area typed as
                ' O'Neil becomes 'O''Neil'; isnull(Active,'')<>'N' counts rows with a null Active
                ' as usable.
                DR = Conset.SKDATA("select * from Params where isnull(area,'')='" & Replace(Trim(CboArea.Text), "'", "''") & "' and isnull(Active,'')<>'N' ", Conset.MainCon)
                If DR.Read Then
                    ' Concatenating with an empty string turns a DBNull pincode into an empty
                    ' string before Trim, so a missing pincode clears the box instead of raising
                    ' an error.
                    TxtPincode.Text = Trim(DR("PinCode") & "")
                    DR.Close()
                Else
                    DR.Close()
                    ' The reader is already closed on this branch, so exiting here leaves no open
                    ' reader on the connection.
                    MsgBox("Please Create Area in Area Master")
                    ' Exiting leaves focus on CboArea, so the user cannot Enter past an area that
                    ' is not in Params.
                    Exit Sub

                End If
            End If
            CboCity.Focus()
        End If
    End Sub
    Private Sub CboCity_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            ' Same F1 pattern as CboArea: the field is rebound to the combo CityBox returns and
            ' its list is opened.
            CboCity = conset.CityBox(CboCity)
            CboCity.Focus()
            System.Windows.Forms.SendKeys.Send("{f4}")
        End If
        If KeyCode = Keys.Enter Then
            CboState.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Contact chain: TxtPincode, TxtPhone, TxtCellNo, TxtEmail, TxtContactPerson.
    ''' </summary>
    Private Sub txtPincode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPincode.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = Keys.Enter Then
            TxtPhone.Focus()
        End If
    End Sub


    Private Sub TxtcellNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCellNo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = Keys.Enter Then
            TxtEmail.Focus()
        End If
    End Sub


    Private Sub TxtPhone_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPhone.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = Keys.Enter Then
            TxtCellNo.Focus()
        End If
    End Sub

    Private Sub TxtCo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub TxtCo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Enter
        BackColorSk((eventSender), 1)
    End Sub
    Private Sub TxtDoorNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub TxtDoorNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Enter
        BackColorSk((eventSender), 1)
    End Sub
    Private Sub TxtAddress1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub TxtAddress1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Enter
        BackColorSk((eventSender), 1)
    End Sub
    Private Sub TxtAddress2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress2.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub TxtAddress2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress2.Enter
        BackColorSk((eventSender), 1)
    End Sub
    Private Sub TxtAddress3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress3.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub TxtAddress3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress3.Enter
        BackColorSk((eventSender), 1)
    End Sub
    Private Sub TxtPincode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub TxtPincode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Enter
        BackColorSk((eventSender), 1)
    End Sub
    Private Sub TxtPhone_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub TxtPhone_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Enter
        BackColorSk((eventSender), 1)
    End Sub
    Private Sub TxtCellNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub TxtCellNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Enter
        BackColorSk((eventSender), 1)
    End Sub

    Private Sub CboArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub CboArea_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Enter
        BackColorSk((eventSender), 1)
        ' Sending F4 on Enter opens the area list each time focus arrives, whether by Tab, click
        ' or the Enter chain from TxtAddress3.
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub
    Private Sub CboCity_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub CboCity_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Enter
        BackColorSk((eventSender), 1)
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub

    ''' <summary>
    ''' F1 refills the category list without refocusing; Enter refuses a blank category with a
    ''' message and otherwise moves to ChkITC.
    ''' </summary>
    Private Sub CboCategory_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboCategory = conset.CategoryBox(CboCategory)
            ' This relies on CboCategory already having focus, since F1 was pressed in it, so F4
            ' opens its list.
            System.Windows.Forms.SendKeys.Send("{f4}")
        End If
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCategory.Text) = "" Then
                MsgBox("Invalid Category")
                Exit Sub
            End If
            ChkITC.Focus()
        End If
    End Sub
    Private Sub CboCategory_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCategory.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub CboCategory_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCategory.Enter
        BackColorSk((eventSender), 1)
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub
    Private Sub TxtName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtName.KeyPress
        ' UCase changes typed letters to capitals as they are entered; digits, punctuation and
        ' control keys pass through unchanged.
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtCo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtDoorNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDoorNo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtAddress1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress1.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtAddress2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress2.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtAddress3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress3.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtPincode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPincode.KeyPress
        ' Unlike the other boxes, the pincode is not upper-cased.
        e.KeyChar = Chr(Asc(e.KeyChar))
    End Sub

    Private Sub DtpWeddingDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpWeddingDate.Enter
        BackColorSk((sender), 1)
    End Sub
    Private Sub DtpWeddingDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpWeddingDate.GotFocus
        ' Putting the caret at position 0 makes typing begin at the first character of the date.
        DtpWeddingDate.SelectionStart = 0
    End Sub

    ''' <summary>
    ''' Enter accepts either an unfilled date or one that conset.SKDate approves, then calls
    ''' FILLDET; a rejected date shows a message and puts the caret back at the start.
    ''' </summary>
    Private Sub DtpWeddingDate_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpWeddingDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' "-  -" is the trimmed text of the box with no digits typed, so an untouched date
            ' skips the SKDate check.
            If Not Trim(DtpWeddingDate.Text) = "-  -" Then
                If Not conset.SKDate(DtpWeddingDate.Text) Then
                    MsgBox("Invalid Date")
                    DtpWeddingDate.SelectionStart = 0
                    DtpWeddingDate.Focus()
                    Exit Sub
                End If
                FILLDET()
            Else
                FILLDET()
            End If
        End If
    End Sub

    Private Sub DtpChildDob_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpChildDob.Enter
        BackColorSk((sender), 1)
    End Sub
    Private Sub DtpChildDob_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpChildDob.GotFocus
        DtpChildDob.SelectionStart = 0
    End Sub
    ''' <summary>
    ''' Same date rule as the wedding date, but a valid or unfilled child date moves on to
    ''' CboBloodGroup; Escape jumps straight to CmdSave, leaving the remaining family fields as they
    ''' are.
    ''' </summary>
    Private Sub DtpChildDob_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChildDob.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not Trim(DtpChildDob.Text) = "-  -" Then
                If Not conset.SKDate(DtpChildDob.Text) Then
                    MsgBox("Invalid Date")
                    DtpChildDob.SelectionStart = 0
                    DtpChildDob.Focus()
                    Exit Sub
                End If
                CboBloodGroup.Focus()
            Else
                CboBloodGroup.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            CmdSave.Focus()
        End If
    End Sub


    Private Sub CboBloodGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBloodGroup.Enter
        BackColorSk((sender), 1)
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub
    ''' <summary>
    ''' Family chain: cbomember, TxtChildName, DtpChildDob, CboBloodGroup, CboOccupation,
    ''' DtpWeddingDate, whose Enter key ends in FILLDET.
    ''' </summary>
    Private Sub CboBloodGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBloodGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboOccupation.Focus()
        End If
    End Sub


    Private Sub cbomember_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbomember.Enter
        BackColorSk((sender), 1)
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub

    ''' <summary>
    ''' Escape jumps to CmdSave; Enter advances only when a member is chosen.
    ''' </summary>
    Private Sub cbomember_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbomember.KeyDown
        If e.KeyCode = Keys.Escape Then
            CmdSave.Focus()
        ElseIf e.KeyCode = Keys.Enter Then

            ' In VB a string compared with Nothing is compared with the empty string, so a blank
            ' member keeps focus here without any message.
            If Trim(cbomember.Text) <> Nothing Then
                TxtChildName.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter with a blank child name shows a message and stays put; a filled name moves to
    ''' DtpChildDob.
    ''' </summary>
    Private Sub TxtChildName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChildName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtChildName.Text) <> "" Then
                DtpChildDob.Focus()
            Else
                MsgBox("Please Fill Children Name")
            End If

        End If
    End Sub

    ''' <summary>
    ''' TxtEmail ends the contact chain by moving to TxtContactPerson.
    ''' </summary>
    Private Sub TxtEmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmail.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtContactPerson.Focus()
        End If
    End Sub
    Private Sub Txtemail_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtEmail.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub Txtemail_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtEmail.Enter
        BackColorSk((eventSender), 1)
    End Sub
    Private Sub TxtchildName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtChildName.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub TxtchildName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtChildName.Enter
        BackColorSk((eventSender), 1)
    End Sub

    Private Sub CboOccupation_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOccupation.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Occupation leads to the wedding date, whose Enter handler calls FILLDET.
            DtpWeddingDate.Focus()
        End If
    End Sub
    Private Sub CboOccupation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboOccupation.Leave
        BackColorSk((eventSender), 0)
    End Sub
    Private Sub CboOccupation_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboOccupation.Enter
        BackColorSk((eventSender), 1)
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub
    Private Sub Cbomember_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbomember.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub CboBloodGroup_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBloodGroup.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub DtpChildDob_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpChildDob.Leave
        BackColorSk((sender), 0)
    End Sub

    Private Sub DtpWeddingDate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpWeddingDate.Leave
        BackColorSk((sender), 0)
    End Sub
    ''' <summary>
    ''' Checks run in order and the first failure shows a message and exits without saving: name
    ''' filled, at least one project checked, at least one branch checked, sub group and sub ledger
    ''' each at most 50 characters, no sub ledger without a group, and a unique dealer seal.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim DR As SqlDataReader
        If Trim(TxtName.Text) = "" Then
            MsgBox("Please Fill Name")
            Exit Sub
        End If
        ' Only checked items count, so selected but unchecked entries in CboProject or LstBranch
        ' still fail this test.
        If CboProject.CheckedItems.Count = 0 Then
            MsgBox("Invalid Selection")
            CboProject.Focus()
            Exit Sub
        End If
        If LstBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Selection")
            LstBranch.Focus()
            Exit Sub
        End If
        ' Length is measured after trimming, so surrounding spaces do not count: 50 visible
        ' characters pass and 51 fail.
        If Len(Trim(CboSubGroup.Text)) > 50 Then
            MsgBox("Not Allow More than 50 Characters")
            CboSubGroup.Focus()
            Exit Sub
        End If
        If Len(Trim(CboSubLedger.Text)) > 50 Then
            MsgBox("Not Allow More than 50 Characters")
            CboSubLedger.Focus()
            Exit Sub
        End If

        ' A sub group without a sub ledger is allowed; only a sub ledger with a blank group is
        ' rejected.
        If Trim(CboSubGroup.Text) = "" And Trim(CboSubLedger.Text) <> "" Then
            MsgBox("Invalid Group")
            CboSubGroup.Focus()
            Exit Sub
        End If

        ' A blank dealer seal skips the duplicate check, so any number of accounts may have no
        ' seal.
        If Trim(TxtDealerSeal.Text) <> "" Then
            ' When ad is 1 any row not marked de='Y' with the same seal blocks the save; otherwise
            ' the row whose CusCode equals Ecuscode is left out, so a record that keeps its own
            ' seal is not reported as a duplicate.
            If ad = 1 Then
                DR = conset.SKDATA("Select * from AcHeadMaster where isnull(DealerSeal,'')='" & Replace(Trim(TxtDealerSeal.Text), "'", "''") & "' and isnull(de,'')<>'Y'", Conset.TranCon)
            Else
                ' Ecuscode is appended without quotes, so CusCode is compared as a number, e.g.
                ' and CusCode<>105.
                DR = conset.SKDATA("Select * from AcHeadMaster where isnull(DealerSeal,'')='" & Replace(Trim(TxtDealerSeal.Text), "'", "''") & "' and isnull(de,'')<>'Y' and CusCode<>" & Ecuscode, Conset.TranCon)
            End If
            ' A single matching row is enough to block the save.
            If DR.Read Then
                MsgBox("This Dealer Seal Already Exist")
                DR.Close()
                Exit Sub
            End If
            DR.Close()
        End If
        ' Save is reached only after every check above has passed.
        Save()
    End Sub
End Class
