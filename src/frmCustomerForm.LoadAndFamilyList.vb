' Drives the customer form's keyboard flow: choosing a customer from the cusflx search list,
' filling the entry fields from that Customer row, and keeping the ChildBirth list of family
' members. Pressing Enter on a search row queries Customer through the shared MainForm command and
' reader, copies each field into its control, stores the code in Ecuscode and moves focus to Edit.
' Keys on chkSms and ChkCredit open the GBPersonal panel and, when ad is 2, rebuild the family
' list from CustomerDetails using Ecuscode, so a customer must be loaded first. FILLDET appends
' one checked member row, and Delete removes one and renumbers the rest. Each command button turns
' gold while it has focus.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports C1.Win.C1FlexGrid
Imports System.Security.Cryptography

Partial Public Class frmCustomerForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter loads the selected search row and Escape hides the list and returns to the name box;
    ''' any other key does nothing.
    ''' </summary>
    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' ad is set to 7 before the row check, so it changes even when no customer ends up
            ' loaded.
            Me.ad = 7
            With cusflx
                ' A row qualifies only if column 1 is non-blank and column 6, the customer code
                ' used in the query, is a positive number; for example a code of "0" or "abc"
                ' gives Val 0 and nothing loads.
                If .SelectedItems.Count > 0 AndAlso (Trim(.SelectedItems.Item(0).SubItems(1).Text) <> "" And Val(.SelectedItems.Item(0).SubItems(6).Text) > 0) Then
                    ' The shared reader is closed first because a SqlConnection allows only one
                    ' open data reader at a time.
                    If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                    ' The subqueries put AreaName from AreaMaster and AgentName ahead of every
                    ' Customer column; the agent is looked up as another Customer row, and Top 1
                    ' keeps each lookup to a single value.
                    MainForm.StrSql = New SqlCommand("select (Select Top 1 AreaName from AreaMaster where AreaCode=b.AreaCode) AreaName,(Select Top 1 CusName from Customer where CusCode=b.AgentCode) AgentName,* from customer B where cuscode=" & Val(.SelectedItems.Item(0).SubItems(6).Text), MainCon)
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader
                    If MainForm.RSS.Read Then
                        ' Appending "" turns a DBNull column into an empty string, so a null field
                        ' clears its control instead of throwing.
                        TxtName.Text = MainForm.RSS.Item("cusname") & ""
                        CboSalutation.Text = MainForm.RSS.Item("Salutation") & ""
                        TxtSo.Text = MainForm.RSS.Item("sof") & ""
                        TxtCo.Text = MainForm.RSS.Item("cof") & ""
                        TxtDoorNo.Text = MainForm.RSS.Item("doorno") & ""
                        TxtPanNo.Text = MainForm.RSS.Item("PanNo") & ""
                        TxtAddress1.Text = MainForm.RSS.Item("add1") & ""
                        TxtAddress2.Text = MainForm.RSS.Item("add2") & ""
                        TxtAddress3.Text = MainForm.RSS.Item("add3") & ""
                        CboArea.Text = MainForm.RSS.Item("area") & ""
                        CboCity.Text = MainForm.RSS.Item("city") & ""
                        CboState.Text = MainForm.RSS.Item("State") & ""
                        TxtPincode.Text = MainForm.RSS.Item("pincode") & ""
                        TxtPhone.Text = MainForm.RSS.Item("phone") & ""
                        TxtCellNo.Text = MainForm.RSS.Item("cell") & ""
                        TxtEmail.Text = MainForm.RSS.Item("email") & ""
                        CboCategory.Text = MainForm.RSS.Item("category") & ""
                        ' The agent and area combos hold "name`code", with the backtick separating
                        ' the shown text from the code; for example agent X with code 15 gives
                        ' "X`15".
                        cboAgent.Text = MainForm.RSS.Item("AgentName") & "" & "`" & MainForm.RSS.Item("AgentCode") & ""
                        CboAreaMaster.Text = MainForm.RSS.Item("AreaName") & "" & "`" & MainForm.RSS.Item("AreaCode") & ""
                        ' Val turns a blank or null Branch into 0.
                        EdiBranch = Val(MainForm.RSS.Item("Branch") & "")
                        CboReligion.Text = MainForm.RSS.Item("Religion") & ""
                        ' The rate is padded to 100 characters by LSet and followed by "`" and the
                        ' rate again; for example 2 becomes "2", then 99 spaces, then "`2".
                        cbowholesalerate.Text = LSet(Val(MainForm.RSS.Item("WholeSaleRate") & ""), 100) & "`" & Val(MainForm.RSS.Item("WholeSaleRate") & "")

                        ' SMS stays on unless the column is exactly N, and credit stays off unless
                        ' it is Y, after trimming and upper-casing; a null or any other value
                        ' keeps the default.
                        chkSms.Checked = True
                        ChkCredit.Checked = False
                        If UCase(Trim(MainForm.RSS.Item("CreditAllow") & "")) = "Y" Then ChkCredit.Checked = True
                        If UCase(Trim(MainForm.RSS.Item("sms") & "")) = "N" Then chkSms.Checked = False

                        ' Bad debts is ticked only for Y, following the same rule as credit.
                        chkBadDebts.Checked = False
                        If UCase(Trim(MainForm.RSS.Item("baddebts") & "")) = "Y" Then chkBadDebts.Checked = True

                        ' Unlike the other fields this read has no & "" guard; Ecuscode is the key
                        ' the family-list loaders query with.
                        Ecuscode = MainForm.RSS!cuscode

                        ' Hiding the list and enabling Edit and Delete lets the loaded customer be
                        ' changed or removed.
                        .Visible = False
                        CmdEdit.Enabled = True : CmdDelete.Enabled = True : CmdEdit.Focus()
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            cusflx.Visible = False
            TxtName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Needs a member type, a member name and at least one of birth date, wedding date, blood group
    ''' or occupation; a failed check shows a message, focuses that field and adds nothing.
    ''' </summary>
    Private Sub FILLDET()
        If Trim(cbomember.Text) = "" Then MsgBox("Please fill Member") : cbomember.Focus() : Exit Sub
        If Trim(TxtChildName.Text) = "" Then MsgBox("Please fill Member Name") : TxtChildName.Focus() : Exit Sub
        ' A trimmed date text of "-  -" counts as an empty date here and in the checks below.
        If Trim(DtpChildDob.Text) = "-  -" And Trim(DtpWeddingDate.Text) = "-  -" And Trim(CboBloodGroup.Text) = "" And Trim(CboOccupation.Text) = "" Then MsgBox("Please fill Further Details") : DtpChildDob.Focus() : Exit Sub

        With ChildBirth
            ' Column 0 holds the 1-based row number; the subitems follow the column order name,
            ' birth date, member, blood group, occupation, wedding date, and each Add argument is
            ' overwritten by the Text assignment, so position alone sets the column.
            .Items.Add(.Items.Count + 1)
            .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(TxtChildName.Text))
            If Trim(DtpChildDob.Text) <> "-  -" Then
                ' The date is written only when SKDate returns True, taken from chkdate as
                ' dd/MMM/yyyy, e.g. "05/Mar/2001"; otherwise the cell is blank.
                If SKDate(DtpChildDob.Text) = True Then .Items(.Items.Count - 1).SubItems.Add(1).Text = chkdate.ToString("dd/MMM/yyyy") Else .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
            Else
                .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
            End If
            .Items(.Items.Count - 1).SubItems.Add(2).Text = UCase(Trim(cbomember.Text))
            .Items(.Items.Count - 1).SubItems.Add(3).Text = UCase(Trim(CboBloodGroup.Text))
            .Items(.Items.Count - 1).SubItems.Add(4).Text = UCase(Trim(CboOccupation.Text))
            If Trim(DtpWeddingDate.Text) <> "-  -" Then
                If SKDate(DtpWeddingDate.Text) = True Then .Items(.Items.Count - 1).SubItems.Add(5).Text = chkdate.ToString("dd/MMM/yyyy") Else .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
            Else
                .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
            End If
        End With
        ' Only the dates and name are reset, so member type, blood group and occupation carry over
        ' to the next entry.
        DtpChildDob.Text = "__-__-____"
        DtpWeddingDate.Text = "__-__-____"
        TxtChildName.Text = ""
        cbomember.Focus()
    End Sub

    ''' <summary>
    ''' Each Enter handler paints its button gold and the matching Leave handler sets it back to
    ''' Transparent.
    ''' </summary>
    Private Sub CmdAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Enter
        Me.CmdAdd.BackColor = Color.Gold
    End Sub


    Private Sub CmdDelete_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Enter
        Me.CmdDelete.BackColor = Color.Gold
    End Sub

    Private Sub CmdEdit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Enter
        Me.CmdEdit.BackColor = Color.Gold
    End Sub

    Private Sub CmdExit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Enter
        Me.CmdExit.BackColor = Color.Gold
    End Sub

    Private Sub CmdSave_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Enter
        Me.CmdSave.BackColor = Color.Gold
        ' Entering Save also hides the family panel.
        GBPersonal.Visible = False
    End Sub

    Private Sub CmdView_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Enter
        Me.CmdView.BackColor = Color.Gold
    End Sub

    Private Sub CmdView_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Leave
        Me.CmdView.BackColor = Color.Transparent
    End Sub

    Private Sub CmdAdd_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Leave
        Me.CmdAdd.BackColor = Color.Transparent
    End Sub

    Private Sub CmdDelete_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Leave
        Me.CmdDelete.BackColor = Color.Transparent
    End Sub

    Private Sub CmdEdit_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Leave
        Me.CmdEdit.BackColor = Color.Transparent
    End Sub

    Private Sub CmdExit_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Leave
        Me.CmdExit.BackColor = Color.Transparent
    End Sub

    Private Sub CmdSave_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Leave
        Me.CmdSave.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Delete removes the first selected row, then column 0 is renumbered from 1 so the numbers
    ''' stay gap-free; deleting row 2 of 3 turns 1, 3 into 1, 2.
    ''' </summary>
    Private Sub ChildBirth_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChildBirth.KeyDown
        With ChildBirth
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For I As Integer = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
            End If
        End With
    End Sub

    Private Sub cbomember_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbomember.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Enter moves along the entry chain from salutation to name.
    ''' </summary>
    Private Sub CboSalutation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSalutation.KeyDown
        If e.KeyCode = Keys.Enter Then TxtName.Focus()
    End Sub

    Private Sub TxtPhone_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPhone.TextChanged

    End Sub

    Private Sub TxtDoorNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDoorNo.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves from PAN number to the first address line.
    ''' </summary>
    Private Sub TxtPanNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPanNo.KeyDown
        If e.KeyCode = Keys.Enter Then TxtAddress1.Focus()
    End Sub

    Private Sub CboReligion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboReligion.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' With product SUPERMARKET, Enter goes on to the wholesale rate; with any other product Enter,
    ''' and Escape for every product, opens the family panel, and all other keys leave at once.
    ''' </summary>
    Private Sub chkSms_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkSms.KeyDown
        Dim MainRSS As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If StrProduct = "SUPERMARKET" Then
                cbowholesalerate.Focus()
                Exit Sub
            End If
        ElseIf e.KeyCode <> Keys.Escape Then
            Exit Sub
        End If
        ' The panel starts with member type PERSON and the customer's name, ready to add the
        ' customer as a member.
        GBPersonal.Visible = True
        cbomember.Text = "PERSON"
        TxtChildName.Text = Trim(TxtName.Text)

        ' When ad is 2 the list is rebuilt from the database; otherwise existing rows stay and
        ' focus goes to the birth date.
        If Me.ad = 2 Then
            With ChildBirth
                ' Clear also removes the columns, so all seven are added again; the width of 1
                ' keeps the number column nearly hidden.
                .Clear()
                .Columns.Add("No", 1, HorizontalAlignment.Center)
                .Columns.Add("           Member's Name", 205, HorizontalAlignment.Left)
                .Columns.Add(" BirthDate", 90, HorizontalAlignment.Left)
                .Columns.Add(" Member   ", 90, HorizontalAlignment.Left)
                .Columns.Add(" BloodGroup", 90, HorizontalAlignment.Left)
                .Columns.Add(" Occupation", 90, HorizontalAlignment.Left)
                .Columns.Add("  Wed_Date", 90, HorizontalAlignment.Left)

                ' Rows whose de is 'Y' are skipped, and isnull makes a null de count as not 'Y'.
                MainRSS = SKDATA("Select * from CustomerDetails where cuscode=" & Ecuscode & " and isnull(de,'')<>'Y' ", MainCon)
                Do While MainRSS.Read
                    .Items.Add(.Items.Count + 1)
                    Dim SKMSG As String
                    SKMSG = ""
                    ' Each field passes through SKMSG so DBNull becomes empty text before it is
                    ' trimmed and upper-cased.
                    If MainRSS!PersonName IsNot System.DBNull.Value Then SKMSG = MainRSS!PersonName
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(SKMSG))

                    SKMSG = ""
                    ' A non-empty date is converted with CDate and shown as dd/MMM/yyyy, the same
                    ' format FILLDET uses.
                    If MainRSS!DateOfBirth IsNot System.DBNull.Value Then SKMSG = MainRSS!DateOfBirth
                    If Trim(SKMSG) <> "" Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = CDate(MainRSS!DateOfBirth).ToString("dd/MMM/yyyy")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
                    End If
                    SKMSG = ""
                    If MainRSS!Person IsNot System.DBNull.Value Then SKMSG = MainRSS!Person
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = UCase(Trim(SKMSG))
                    SKMSG = ""
                    If MainRSS!BloodGroup IsNot System.DBNull.Value Then SKMSG = MainRSS!BloodGroup
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = UCase(Trim(SKMSG))
                    SKMSG = ""
                    If MainRSS!Occupation IsNot System.DBNull.Value Then SKMSG = MainRSS!Occupation
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = UCase(Trim(SKMSG))
                    SKMSG = ""
                    If MainRSS!WeddingDate IsNot System.DBNull.Value Then SKMSG = MainRSS!WeddingDate
                    If Trim(SKMSG) <> "" Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = CDate(MainRSS!WeddingDate).ToString("dd/MMM/yyyy")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                    End If
                Loop
            End With

            cbomember.Focus()
        Else
            DtpChildDob.Focus()
        End If
    End Sub

    Private Sub CboArea_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboArea.SelectedIndexChanged

    End Sub


    Private Sub chkSms_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSms.CheckedChanged

    End Sub

    ''' <summary>
    ''' Unlike chkSms, any key runs this, repeating the same panel set-up and list rebuild.
    ''' </summary>
    Private Sub ChkCredit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkCredit.KeyDown
        GBPersonal.Visible = True
        cbomember.Text = "PERSON"
        TxtChildName.Text = Trim(TxtName.Text)
        Dim MainRSS As SqlDataReader

        If Me.ad = 2 Then
            With ChildBirth
                .Clear()
                .Columns.Add("No", 1, HorizontalAlignment.Center)
                .Columns.Add("           Member's Name", 205, HorizontalAlignment.Left)
                .Columns.Add(" BirthDate", 90, HorizontalAlignment.Left)
                .Columns.Add(" Member   ", 90, HorizontalAlignment.Left)
                .Columns.Add(" BloodGroup", 90, HorizontalAlignment.Left)
                .Columns.Add(" Occupation", 90, HorizontalAlignment.Left)
                .Columns.Add("  Wed_Date", 90, HorizontalAlignment.Left)

                MainRSS = SKDATA("Select * from CustomerDetails where cuscode=" & Ecuscode & " and isnull(de,'')<>'Y' ", MainCon)
                Do While MainRSS.Read
                    .Items.Add(.Items.Count + 1)
                    Dim SKMSG As String
                    SKMSG = ""
                    If MainRSS!PersonName IsNot System.DBNull.Value Then SKMSG = MainRSS!PersonName
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(SKMSG))

                    SKMSG = ""
                    If MainRSS!DateOfBirth IsNot System.DBNull.Value Then SKMSG = MainRSS!DateOfBirth
                    If Trim(SKMSG) <> "" Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = CDate(MainRSS!DateOfBirth).ToString("dd/MMM/yyyy")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
                    End If
                    SKMSG = ""
                    If MainRSS!Person IsNot System.DBNull.Value Then SKMSG = MainRSS!Person
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = UCase(Trim(SKMSG))
                    SKMSG = ""
                    If MainRSS!BloodGroup IsNot System.DBNull.Value Then SKMSG = MainRSS!BloodGroup
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = UCase(Trim(SKMSG))
                    SKMSG = ""
                    If MainRSS!Occupation IsNot System.DBNull.Value Then SKMSG = MainRSS!Occupation
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = UCase(Trim(SKMSG))
                    SKMSG = ""
                    If MainRSS!WeddingDate IsNot System.DBNull.Value Then SKMSG = MainRSS!WeddingDate
                    If Trim(SKMSG) <> "" Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = CDate(MainRSS!WeddingDate).ToString("dd/MMM/yyyy")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                    End If
                Loop
            End With

            cbomember.Focus()
        Else
            DtpChildDob.Focus()
        End If
    End Sub

    ''' <summary>
    ''' For SUPERMARKET this completes the chain chkSms, wholesale rate, credit.
    ''' </summary>
    Private Sub cbowholesalerate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbowholesalerate.KeyDown
        If e.KeyCode = Keys.Enter Then ChkCredit.Focus()
    End Sub

    ''' <summary>
    ''' Changing the selection loads nothing; loading waits for Enter in cusflx_KeyDown.
    ''' </summary>
    Private Sub cusflx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cusflx.SelectedIndexChanged

    End Sub
End Class
