' Drives the name and address part of the customer form: it sizes and fills the controls on load,
' shows matching customers in the cusflx list as a name is typed, and checks for a duplicate name
' when Enter is pressed. The Enter key moves focus through the fields in a fixed chain: name,
' TxtSo, TxtCo, door number, then TxtPanNo; the three address lines, area, city, then state;
' pincode, phone, cell, then CboAreaMaster; category, then agent. Every query builds a new command
' in MainForm.StrSql on the shared MainCon connection and reads it through MainForm.RSS. The
' global ad, set elsewhere, decides which duplicate check runs and whether the list appears at
' all.
Imports System.Data.SqlClient
Partial Public Class frmCustomerForm
    Inherits System.Windows.Forms.Form

    Private Sub CmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdExit.Click
        ' The form is not closed here, only minimized; MainForm.Picture1 is made visible before
        ' ViewSet runs.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()

    End Sub
    Private Sub CmdView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdView.Click
        ' Sets adfun and ad to 4 and g to 1 and empties the result list before allp runs; ad = 4
        ' is neither the 1 nor the 7 that the name handlers below test.
        adfun = 4 : cusflx.Clear() : ad = 4 : g = 1 : allp()
    End Sub


    Private Sub frmCustomerForm_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, so the fixed size and KeyPreview are restored each time the
        ' form comes back to the front.
        Me.Width = 1020 : Me.Height = 685 : Me.KeyPreview = True
        ' In a single-line If, every statement after Then is conditional, so both controls are
        ' shown only for the SUPERMARKET product.
        If StrProduct = "SUPERMARKET" Then cbowholesalerate.Visible = True : ChkCredit.Visible = True
    End Sub
    Private Sub Customerform_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub

    Private Sub Customerform_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form see key events before the focused control does. The result list
        ' starts hidden until a name is typed.
        Me.Width = 1020 : Me.Height = 685 : Me.KeyPreview = True : cusflx.Visible = False
        With cbowholesalerate.Items
            ' LSet pads each caption to 100 characters, so the backtick and its code sit far to
            ' the right of the text; for example "CASH" becomes CASH, 96 spaces, then "`1".
            .Add(LSet("0", 100) & "`" & 0)
            .Add(LSet("CASH", 100) & "`" & 1)
            .Add(LSet("CREDIT", 100) & "`" & 2)
            .Add(LSet("FUNCTION", 100) & "`" & 3)
            .Add(LSet("STAFF", 100) & "`" & 4)
            .Add(LSet("COMMISSION", 100) & "`" & 5)
            ' Starts the combo on the first entry, the one coded 0.
            cbowholesalerate.Text = .Item(0)
        End With
        With ChildBirth
            .Clear()
            ' A width of 1 keeps the No column in each row while leaving it almost invisible.
            .Columns.Add("No", 1, HorizontalAlignment.Center)
            .Columns.Add("           Member's Name", 205, HorizontalAlignment.Left)
            .Columns.Add(" BirthDate", 90, HorizontalAlignment.Left)
            .Columns.Add(" Member   ", 90, HorizontalAlignment.Left)
            .Columns.Add(" BloodGroup", 90, HorizontalAlignment.Left)
            .Columns.Add(" Occupation", 90, HorizontalAlignment.Left)
            .Columns.Add("  Wed_Date", 90, HorizontalAlignment.Left)
        End With
        With GBPersonal
            .Top = 79 : .Left = 275 : .Height = 435 : .Width = 332
        End With
        With CboSalutation
            .Items.Clear()
            .Items.Add("Mr") : .Items.Add("Mrs") : .Items.Add("Miss") : .Items.Add("Dr") : .Items.Add("Master") : .Items.Add("Baby")
            ' The trailing empty item lets the user pick no salutation at all.
            .Items.Add("Mr/Mrs") : .Items.Add("")
        End With
        If StrProduct = "SUPERMARKET" Then cbowholesalerate.Visible = True : ChkCredit.Visible = True
        ' The timer starts only after all the setup above has run.
        SkTimer.Enabled = True
    End Sub

    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank name on Enter becomes "%%", selected so the next keystroke replaces it.
            ' Setting it fires TextChanged, whose LIKE pattern then becomes '%%%' and lists every
            ' customer.
            If Trim(TxtName.Text) = "" Then
                TxtName.Text = "%%"
                TxtName.SelectionStart = 0
                TxtName.SelectionLength = Len(TxtName.Text)
            End If
            ' "%%" is excluded, so the placeholder never goes through a duplicate check.
            If Trim(TxtName.Text) <> "" And Trim(TxtName.Text) <> "%%" Then
                ' When duplicate names are allowed, an exact match only prompts, and only when ad
                ' = 1; answering No returns to the name and Yes moves on to TxtSo.
                If DublicateCusNameAllow = True Then
                    MainForm.rs = New DataTable


                    MainForm.StrSql = New SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@CusName order by cusname", MainCon)
                    MainForm.StrSql.Parameters.AddWithValue("@CusName", Trim(TxtName.Text))
                    ' MainCon is shared by every query in this form and may still be open from an
                    ' earlier reader, so it is closed and reopened before each run.
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                        MainForm.StrSql.Connection.Close()
                    End If
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' And does not short-circuit, so Read runs whatever ad is; a match found while
                    ' ad is not 1 goes to the Else branch and simply moves on.
                    If MainForm.RSS.Read = True And ad = 1 Then
                        If MsgBox("Party_Name Already Exists Are You Accept", MsgBoxStyle.YesNo) = vbNo Then
                            cusflx.Visible = False : TxtName.Focus()
                        Else
                            cusflx.Visible = False : TxtSo.Focus()
                        End If
                    Else
                        cusflx.Visible = False : TxtSo.Focus()
                    End If

                Else
                    ' With duplicates not allowed and ad = 1, any existing customer with this
                    ' exact name, apart from ones marked deleted, blocks the entry.
                    If ad = 1 Then
                        MainForm.rs = New DataTable


                        MainForm.StrSql = New SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@CusName order by cusname", MainCon)
                        MainForm.StrSql.Parameters.AddWithValue("@CusName", Trim(TxtName.Text))
                        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                            MainForm.StrSql.Connection.Close()
                        End If
                        MainForm.StrSql.Connection.Open()
                        MainForm.StrSql.ExecuteNonQuery()
                        MainForm.RSS = MainForm.StrSql.ExecuteReader
                        If MainForm.RSS.Read = True Then
                            MsgBox("Party_Name Already Exists")
                            cusflx.Visible = False : TxtName.Focus()
                        Else

                            cusflx.Visible = False : TxtSo.Focus()
                        End If
                    Else
                        MainForm.rs = New DataTable


                        ' In every other mode the same check ignores the customer codes in
                        ' Ecuscode, whose text is placed as it is inside the NOT IN parentheses.
                        MainForm.StrSql = New SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@CusName and Cuscode not in(" & Ecuscode & ") order by cusname", MainCon)
                        MainForm.StrSql.Parameters.AddWithValue("@CusName", Trim(TxtName.Text))
                        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                            MainForm.StrSql.Connection.Close()
                        End If
                        MainForm.StrSql.Connection.Open()
                        MainForm.StrSql.ExecuteNonQuery()
                        MainForm.RSS = MainForm.StrSql.ExecuteReader
                        If MainForm.RSS.Read = True Then
                            MsgBox("Party_Name Already Exists")
                            cusflx.Visible = False : TxtName.Focus()
                        Else
                            cusflx.Visible = False : TxtSo.Focus()
                        End If
                    End If
                End If

            End If
        ElseIf e.KeyCode = Keys.Down Then
            ' Down arrow moves focus into the result list so a match can be picked.
            cusflx.Focus()
        End If

    End Sub

    Private Sub TxtName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.TextChanged
        ' When ad is 7 typing never opens or refreshes the list.
        If ad <> 7 Then
            With cusflx
                ' The list is shown and placed on every keystroke. With fewer than two non-space
                ' characters it is not cleared, so it keeps the rows from the previous search.
                .Visible = True : .Left = 35 : .Top = 105 : .Width = 550 : .Height = 460
                If Len(Trim(TxtName.Text)) > 1 Then
                    .Clear()
                    .Columns.Add("CusNo", 1, HorizontalAlignment.Center)
                    .Columns.Add("     Customer Name", 150, HorizontalAlignment.Left)
                    .Columns.Add("Mobile/Phone", 150, HorizontalAlignment.Left)
                    .Columns.Add("     Address", 145, HorizontalAlignment.Left)
                    .Columns.Add("  Area", 145, HorizontalAlignment.Left)
                    .Columns.Add("     City", 145, HorizontalAlignment.Left)
                    .Columns.Add("Cuscode", 65, HorizontalAlignment.Left)
                    ' Ticking ChkDelete includes rows whose de flag is 'Y'. The other query treats
                    ' a NULL de as not deleted.
                    If ChkDelete.Checked = True Then
                        MainForm.StrSql = New SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where cusname like @CusName + '%' order by cusname", MainCon)
                    Else
                        MainForm.StrSql = New SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where isnull(de,'')<>'Y' and cusname like @CusName + '%' order by cusname", MainCon)
                    End If
                    ' The parameter plus '%' makes a prefix match, so "RA" lists names that begin
                    ' with RA. Any % or _ the user types also acts as a wildcard.
                    MainForm.StrSql.Parameters.AddWithValue("@CusName", Trim(TxtName.Text))
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                        MainForm.StrSql.Connection.Close()
                    End If
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' R holds the index of the row just added so its subitems attach to it. This
                    ' relies on the list being empty, which the Clear above ensures.
                    R = 0
                    Do While MainForm.RSS.Read = True
                        ' Adding "" turns a DBNull into an empty string before the comparison, so
                        ' missing values show as blanks.
                        .Items.Add(IIf(MainForm.RSS("Rno") & "" = "", "", MainForm.RSS("Rno")))
                        ' Each SubItems.Add first creates the subitem with a placeholder digit,
                        ' and its Text is then replaced with the column value.
                        .Items(R).SubItems.Add(CStr(0)).Text = IIf(MainForm.RSS("CusName") & "" = "", "", MainForm.RSS("CusName"))
                        ' Cell comes first and phone is appended after a comma. Cell "98" with
                        ' phone "2345" gives "98, 2345", but an empty cell with phone "2345"
                        ' leaves a leading ", 2345".
                        .Items(R).SubItems.Add(CStr(1)).Text = IIf(MainForm.RSS("Cell") & "" = "", "", MainForm.RSS("Cell") & "") & IIf(MainForm.RSS("Phone") & "" = "", "", ", " & MainForm.RSS("Phone"))
                        ' Door number "12" and Add1 "Main St" give "12, Main St"; with no door
                        ' number only the address line is shown.
                        .Items(R).SubItems.Add(CStr(2)).Text = IIf(MainForm.RSS("DoorNo") & "" = "", "", MainForm.RSS("DoorNo") & ", ") & IIf(MainForm.RSS("Add1") & "" = "", "", MainForm.RSS("Add1"))
                        .Items(R).SubItems.Add(CStr(3)).Text = IIf(MainForm.RSS("Area") & "" = "", "", MainForm.RSS("Area"))
                        .Items(R).SubItems.Add(CStr(4)).Text = IIf(MainForm.RSS("City") & "" = "", "", MainForm.RSS("City"))
                        .Items(R).SubItems.Add(CStr(5)).Text = IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode"))
                        R = R + 1
                    Loop
                End If
            End With
        End If
    End Sub


    Private Sub TxtName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.Leave
        ' Every field passes itself to BackColorSk with 0 on Leave and 1 on Enter.
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtSo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtSo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData divided by &H10000 moves the modifier bits down: Shift gives 1, Control 2 and
        ' Alt 4. So Shift+Enter gives 1.
        ' Each field's Enter handler fixes the order of the cursor moves.
        If (KeyCode = Keys.Enter) Then
            ' The existing note about modifier bits describes no code here; only a plain Enter is
            ' tested.
            TxtCo.Focus()
        End If
    End Sub

    Private Sub TxtCo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If (KeyCode = Keys.Enter) Then
            TxtDoorNo.Focus()
        End If
    End Sub

    Private Sub TxtDoorNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDoorNo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If (KeyCode = Keys.Enter) Then
            ' From the door number, Enter skips the address lines and goes to TxtPanNo.
            TxtPanNo.Focus()
        End If
    End Sub

    Private Sub TxtAddress1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If (KeyCode = Keys.Enter) Then
            ' The three address lines lead into the area combo.
            TxtAddress2.Focus()
        End If
    End Sub

    Private Sub TxtAddress2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If (KeyCode = Keys.Enter) Then
            TxtAddress3.Focus()
        End If
    End Sub

    Private Sub TxtAddress3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If (KeyCode = Keys.Enter) Then
            CboArea.Focus()
        End If
    End Sub

    Private Sub CboArea_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboArea.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim rscstr As SqlDataReader

        If KeyCode = Keys.F1 Then
            ' F1 replaces CboArea with what AreaBox returns, then F4 opens its dropdown.
            CboArea = AreaBox(CboArea) : CboArea.Focus() : System.Windows.Forms.SendKeys.Send("{f4}")
        End If
        If (KeyCode = Keys.Enter) Then
            ' A blank area skips the check and moves on to city. Otherwise the area must exist in
            ' Params and must not be marked Active = 'N'.
            If Not Trim(CboArea.Text) = "" Then
                ' Each single quote is doubled so the typed area fits inside the SQL string
                ' literal.
                rscstr = SKDATA("select * from Params where isnull(area,'')='" & Replace(Trim(CboArea.Text), "'", "''") & "' and isnull(Active,'')<>'N' ", MainCon)
                If rscstr.Read Then
                Else
                    MsgBox("Please Create Area in Area Master", MsgBoxStyle.OkOnly)
                    ' On a missing area the handler stops here, so focus stays on the area combo.
                    Exit Sub
                End If
            End If
            CboCity.Focus()

        ElseIf KeyCode = Keys.F3 Then
            ' F3 sets the shared CustSearch to CUSTOMERAREA, then closes and reopens frmarea and
            ' labels it as the area master.
            CustSearch = "CUSTOMERAREA"
            frmarea.Close() : frmarea.Show() : frmarea.Label1.Text = "AREA" : frmarea.Text = "AREA MASTER"
        End If
    End Sub

    Private Sub CboCity_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = Keys.F1 Then
            ' Works like the area combo, but Enter does no master check on the city.
            CboCity = CityBox(CboCity) : CboCity.Focus() : System.Windows.Forms.SendKeys.Send("{f4}")
        End If
        If (KeyCode = Keys.Enter) Then
            CboState.Focus()
        ElseIf KeyCode = Keys.F3 Then
            CustSearch = "CUSTOMERCITY"
            ' The same frmarea window serves the city master, with CustSearch set to CUSTOMERCITY
            ' and its own labels.
            frmarea.Close() : frmarea.Show() : frmarea.Label1.Text = "CITY" : frmarea.Text = "CITY MASTER"
        End If
    End Sub
    Private Sub txtPincode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPincode.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If (KeyCode = Keys.Enter) Then
            ' Pincode leads into phone and then cell, so the contact fields follow in that order.
            TxtPhone.Focus()
        End If
    End Sub
    Private Sub TxtcellNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCellNo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If (KeyCode = Keys.Enter) Then
            ' From the cell number, Enter moves on to CboAreaMaster.
            CboAreaMaster.Focus()
        End If
    End Sub

    Private Sub TxtPhone_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPhone.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If (KeyCode = Keys.Enter) Then
            TxtCellNo.Focus()
        End If
    End Sub

    Private Sub TxtSo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSo.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtSo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSo.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtCo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtCo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtDoorNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtDoorNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtAddress1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress2.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtAddress2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress2.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress3.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtAddress3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress3.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtPincode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtPincode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtPhone_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtPhone_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtCellNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtCellNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub CboArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub CboArea_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Enter
        ' Sending F4 opens the combo's dropdown as soon as it receives focus; the city and
        ' category combos do the same.
        BackColorSk(eventSender, 1) : System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub

    Private Sub CboCity_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub CboCity_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Enter
        BackColorSk(eventSender, 1) : System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub


    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        Dim CateMode As Double
        If e.KeyCode = Keys.F1 Then
            CateMode = 1
            ' F1 calls cate with mode 1. Enter on its own moves on to the agent combo.
            Call cate(CateMode)
        End If
        If e.KeyCode = Keys.Enter Then
            cboAgent.Focus()
        End If

    End Sub

    Private Sub CboCategory_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub CboCategory_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(eventSender, 1) : System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub

    Private Sub TxtSo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSo.KeyPress
        ' Typed characters are upper-cased one at a time. Text that is pasted or set in code does
        ' not pass through KeyPress and keeps its case.
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtName.KeyPress
        ' Names are typed in upper case, so the text used by the search and duplicate queries
        ' matches what the user sees.
        e.KeyChar = UCase(e.KeyChar)
    End Sub

End Class
