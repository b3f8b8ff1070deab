' Handles keyboard flow and a live name lookup on the operator entry form. Each keystroke in the
' operator name box runs a prefix search on the Operator table and lists the hits in cusflx.
' Pressing Enter moves focus along a fixed chain of fields, and F1 on the area, city and
' department boxes reloads their lists. Enter and Leave call BackColorSk with 1 and 0 on the boxes
' that handle them, and KeyPress handlers upper-case typed letters. The search uses the shared
' MainForm.StrSql command and MainForm.RSS reader and is gated by the ad field.
Imports System.Math
Imports System.Data.SqlClient
Partial Public Class frmOperator
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Gates the name search. When it holds 7, text changes leave the list alone; any other value,
    ''' including the default 0, reruns the query.
    ''' </summary>
    Dim ad As Integer
    Dim CusCode As Double
    ''' <summary>
    ''' Row counter for the list fill. It must equal the number of items added so far, so that
    ''' .Items(R) addresses the row just added.
    ''' </summary>
    Dim R As Integer

    Private Sub TxtOper_Name_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtOper_Name.TextChanged
        ' With ad at 7 the whole block is skipped, so the list keeps whatever it showed before.
        If Not ad = 7 Then
            With cusflx
                .Visible = True
                .Left = 3
                .Top = 50
                .Width = 600
                .Height = 460
                ' ListView.Clear removes columns as well as items, which is why all seven columns
                ' are added again on every keystroke; without the Clear, columns and rows would
                ' pile up.
                .Clear()
                ' A width of 1 keeps the row-number column practically invisible while rno still
                ' serves as each item's main text.
                .Columns.Add("CusNo", 1, HorizontalAlignment.Center)
                .Columns.Add("     Operator Name", 150, HorizontalAlignment.Left)
                .Columns.Add("     Address", 145, HorizontalAlignment.Left)
                .Columns.Add("  Area", 145, HorizontalAlignment.Left)
                .Columns.Add("     City", 100, HorizontalAlignment.Left)
                .Columns.Add("Code", 50, HorizontalAlignment.Left)
                .Columns.Add("ShName", 100, HorizontalAlignment.Left)
                ' Matches active rows (de not 'Y'), leaves out DRIVER types, and compares the
                ' typed text as a prefix of either the name or the short name. For example, "RA"
                ' finds both "RAJU" and a short name "RAM". The aliases cusname and cuscode are
                ' the names the read loop below uses.
                MainForm.StrSql = New SqlCommand("select distinct rno,OperName cusname,doorno,add1,area,city,Oper_Code cuscode,isnull(Oper_ShName,'') ShName from Operator where isnull(de,'')<>'Y' and (Opername like @OperName + '%' or isnull(Oper_shname,'') like @OperName + '%') and isnull(OperType,'')<>'DRIVER'  order by Opername", conset.HeadMainCon)
                ' Trim drops surrounding spaces, so an empty or blank box becomes a bare '%'
                ' pattern and lists every qualifying operator.
                MainForm.StrSql.Parameters.AddWithValue("@OperName", Trim(TxtOper_Name.Text))
                ' State is a ConnectionState, and any non-zero value counts as True here. An open
                ' connection is closed first because calling Open on one that is already open
                ' throws.
                If MainForm.StrSql.Connection.State Then
                    MainForm.StrSql.Connection.Close()
                End If
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' Restarts the row index for the fresh reader, matching the emptied list.
                R = 0
                Do While MainForm.RSS.Read
                    ' Concatenating with "" turns a DBNull into an empty string, so null columns
                    ' show as blanks instead of failing the comparison.
                    .Items.Add(IIf(MainForm.RSS("Rno") & "" = "", "", MainForm.RSS("Rno")))
                    ' The number passed to SubItems.Add only creates the sub-item and its text is
                    ' overwritten at once. Column placement therefore follows the order of these
                    ' calls, not the argument.
                    .Items(R).SubItems.Add(0).Text = IIf(MainForm.RSS("CusName") & "" = "", "", MainForm.RSS("CusName"))
                    ' Joins door number and first address line. DoorNo "12" with Add1 "MAIN ROAD"
                    ' gives "12, MAIN ROAD"; a null DoorNo gives just "MAIN ROAD"; a null Add1
                    ' leaves "12, ".
                    .Items(R).SubItems.Add(1).Text = IIf(MainForm.RSS("DoorNo") & "" = "", "", MainForm.RSS("DoorNo") & ", ") & IIf(MainForm.RSS("Add1") & "" = "", "", MainForm.RSS("Add1"))
                    .Items(R).SubItems.Add(2).Text = IIf(MainForm.RSS("Area") & "" = "", "", MainForm.RSS("Area"))
                    .Items(R).SubItems.Add(3).Text = IIf(MainForm.RSS("City") & "" = "", "", MainForm.RSS("City"))
                    .Items(R).SubItems.Add(4).Text = IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode"))
                    .Items(R).SubItems.Add(5).Text = IIf(MainForm.RSS("ShName") & "" = "", "", MainForm.RSS("ShName"))
                    ' Keeps R in step with the item count for the next row.
                    R = R + 1
                Loop
            End With
        End If

    End Sub

    ''' <summary>
    ''' Passes 0 on Leave and 1 on Enter, the same pair every field handler below uses.
    ''' </summary>
    Private Sub TxtOper_Name_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtOper_Name.Leave
        Call BackColorSk(eventSender, 0)


    End Sub

    Private Sub TxtOper_Name_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtOper_Name.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    ''' <summary>
    ''' Start of the Enter chain: TxtSo, TxtCo, TxtDoorNo, TxtAddress1, TxtAddress2, TxtAddress3,
    ''' CboArea, CboCity, TxtPincode, TxtPhone, CboActive, CboSuperUser.
    ''' </summary>
    Private Sub TxtSo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtSo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtCo.Focus()
        End If
    End Sub

    Private Sub TxtCo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtDoorNo.Focus()
        End If
    End Sub

    Private Sub TxtDoorNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDoorNo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtAddress1.Focus()
        End If
    End Sub

    Private Sub TxtAddress1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtAddress2.Focus()
        End If
    End Sub

    Private Sub TxtAddress2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtAddress3.Focus()
        End If
    End Sub

    Private Sub TxtAddress3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            CboArea.Focus()
        End If
    End Sub

    Private Sub CboArea_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboArea.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' F1 swaps in the combo returned by AreaBox, gives it focus, and sends F4, which opens a
        ' Windows combo box's drop-down so the new list shows at once.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            CboArea = AreaBox(CboArea)
            CboArea.Focus()
            SendKeys.Send("{f4}")
        End If

        ' A separate If rather than ElseIf; since the key code can only be one value, at most one
        ' branch runs.
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            CboCity.Focus()
        End If
    End Sub

    Private Sub CboCity_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        ' Same F1 reload as the area box, using CityBox, followed by a forced drop-down.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            CboCity = CityBox(CboCity)
            CboCity.Focus()
            SendKeys.Send("{f4}")
        End If
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtPincode.Focus()
        End If
    End Sub

    Private Sub txtPincode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPincode.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtPhone.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The cell number box is not reached from the phone box, which jumps to CboActive; from here
    ''' Enter goes to CboAgent.
    ''' </summary>
    Private Sub TxtcellNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCellNo.KeyDown

        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            CboAgent.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Skips TxtCellNo and continues the main chain at CboActive.
    ''' </summary>
    Private Sub TxtPhone_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPhone.KeyDown

        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            CboActive.Focus()
        End If
    End Sub

    Private Sub TxtSo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSo.Leave
        Call BackColorSk(eventSender, 0)

    End Sub

    Private Sub TxtSo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSo.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtCo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Leave
        Call BackColorSk(eventSender, 0)

    End Sub

    Private Sub TxtCo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtDoorNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Leave
        Call BackColorSk(eventSender, 0)

    End Sub

    Private Sub TxtDoorNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Leave
        Call BackColorSk(eventSender, 0)

    End Sub

    Private Sub TxtAddress1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress2.Leave
        Call BackColorSk(eventSender, 0)

    End Sub

    Private Sub TxtAddress2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress2.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress3.Leave
        Call BackColorSk(eventSender, 0)

    End Sub

    Private Sub TxtAddress3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress3.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtPincode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Leave
        Call BackColorSk(eventSender, 0)

    End Sub

    Private Sub TxtPincode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtPhone_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Leave
        Call BackColorSk(eventSender, 0)

    End Sub

    Private Sub TxtPhone_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtCellNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Leave
        Call BackColorSk(eventSender, 0)

    End Sub

    Private Sub TxtCellNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub CboArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Leave
        Call BackColorSk(eventSender, 0)

    End Sub

    ''' <summary>
    ''' Entering the area box also sends F4, so its list drops down as soon as focus arrives,
    ''' whether by Enter from TxtAddress3 or by mouse.
    ''' </summary>
    Private Sub CboArea_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Enter
        Call BackColorSk(eventSender, 1)
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboCity_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Leave
        Call BackColorSk(eventSender, 0)

    End Sub

    ''' <summary>
    ''' Like the area box, the city list opens on arrival.
    ''' </summary>
    Private Sub CboCity_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Enter
        Call BackColorSk(eventSender, 1)
        SendKeys.Send("{f4}")
    End Sub

    ''' <summary>
    ''' Upper-cases each typed character before the box sees it. Text pasted into the box raises no
    ''' KeyPress, so it keeps its case.
    ''' </summary>
    Private Sub TxtSo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Upper-cases the name as it is typed, so the text passed to the LIKE search is upper case,
    ''' apart from pasted input.
    ''' </summary>
    Private Sub TxtOper_Name_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOper_Name.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtCo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtDoorNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDoorNo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtAddress1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress1.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtAddress2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress2.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtAddress3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress3.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Unlike the other boxes, the key goes through Asc and Chr instead of UCase, so the pincode
    ''' box does not upper-case letters.
    ''' </summary>
    Private Sub TxtPincode_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPincode.KeyPress
        e.KeyChar = (Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtEmail_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmail.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter from e-mail continues at the commission box.
    ''' </summary>
    Private Sub TxtEmail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmail.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCommPer.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Second chain: DtpBirthDate, TxtQualify, DtpJoinDate, TxtIntroducer, CboDepartment, and then
    ''' CboDesignation only after the department check passes.
    ''' </summary>
    Private Sub DtpBirthDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpBirthDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQualify.Focus()
        End If
    End Sub

    Private Sub TxtQualify_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtQualify.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtQualify_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQualify.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpJoinDate.Focus()
        End If
    End Sub

    Private Sub DtpJoinDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpJoinDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtIntroducer.Focus()
        End If
    End Sub

    Private Sub TxtIntroducer_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIntroducer.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIntroducer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIntroducer.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboDepartment.Focus()
        End If

    End Sub

    Private Sub CboRetd_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboRetd.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The retirement answer decides the next stop. "YES", compared after trimming and upper-casing
    ''' so " yes" also counts, goes to the retirement date; any other text skips it and goes to
    ''' CboBranch.
    ''' </summary>
    Private Sub CboRetd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboRetd.KeyDown

        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(CboRetd.Text)) = "YES" Then
                ' Sets the picker to today's date. The string carries only day, month name and
                ' year, so the time of day is dropped when it is converted back to a Date for
                ' Value.
                DtpRetdDate.Value = Format(Now.ToString("dd/MMM/yyyy"), "")
                DtpRetdDate.Focus()

            Else
                CboBranch.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Enter on the retirement date empties the password box before focusing it, so the user starts
    ''' it fresh.
    ''' </summary>
    Private Sub DtpRetdDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpRetdDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtUser_Pass.Text = ""
            TxtUser_Pass.Focus()
        End If
    End Sub

    Private Sub CboActive_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboActive.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Last step of the first chain; Enter from CboActive lands on CboSuperUser.
    ''' </summary>
    Private Sub CboActive_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboActive.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSuperUser.Focus()
        End If

    End Sub

    Private Sub CboActive_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboActive.Leave
        Call BackColorSk(sender, 0)

    End Sub

    Private Sub CboRetd_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboRetd.Leave
        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtEmail_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmail.Leave
        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtUser_Pass_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUser_Pass.Leave
        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtIntroducer_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIntroducer.Leave
        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtQualify_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtQualify.Leave
        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtIntroducer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIntroducer.TextChanged

    End Sub

    Private Sub CboDepartment_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDepartment.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter is accepted only when the text carries a non-zero numeric code after the first
    ''' backtick. Invalid text shows a message and keeps focus here.
    ''' </summary>
    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepartment.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Example: "ACCOUNTS`12" has its backtick at position 9, Mid from 10 gives "12", and
            ' Val returns 12, so focus moves on. With no backtick, InStr returns 0 and Mid starts
            ' at 1, so "ACCOUNTS" gives Val 0 and is rejected. A code of 0 is rejected the same
            ' way.
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Department")
                Exit Sub
            End If
            CboDesignation.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the box from departments whose active flag is not 'N', ordered by name,
            ' through FillComboBox on HeadMainCon. The result is assigned back to CboDepartment.
            CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", HeadMainCon, "")

        End If

    End Sub

    Private Sub CboDepartment_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDepartment.Leave
        Call BackColorSk(sender, 0)

    End Sub

    Private Sub CboDepartment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Branch is where the chain lands when retirement is not "YES".
    ''' </summary>
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        Call BackColorSk(sender, 1)
    End Sub


End Class
