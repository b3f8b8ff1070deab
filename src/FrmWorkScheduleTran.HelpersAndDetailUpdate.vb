' Provides the form's shared database helpers and the handlers for viewing and amending the detail
' lines of a work schedule. FillComboBox fills combos with a padded name, a backquote and a code,
' and the LostFocus handlers later read the code back from after that backquote to fetch contact
' mail and cell values. Releasing a key on a DataGridTran row lists that transaction's WorkDetails
' rows in DataGridDetails. Pressing E opens Panel3 filled from those rows, and Enter in
' TxtRemarksE adds a new WorkDetails row through SKCREATE, optionally followed by a notification
' mail. Many handlers only move focus on Enter so the form can be driven from the keyboard.
Imports System.Math
Imports System.Drawing.Color
Imports System.Net.Mail
Partial Public Class FrmWorkScheduleTran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears the combo, puts DEFAULTNAME (trimmed and upper-cased) first when it is non-blank,
    ''' then adds one item per reader row whose Name is not null. STRSTR must return columns called
    ''' Name and Code. Rows with a null Name are skipped. The same combo instance is returned.
    ''' Example: Name "Sales" and Code 12 give "Sales" padded to 100 characters, then "`12".
    ''' </summary>
    Function FillComboBox(ByVal combo As ComboBox, ByVal STRSTR As String, ByVal STRDATA As SqlClient.SqlConnection, ByVal DEFAULTNAME As String) As ComboBox
        With combo
            .Items.Clear()
            If Trim(DEFAULTNAME) <> "" Then
                .Items.Add(UCase(Trim(DEFAULTNAME)))
            End If
            Dim DR As SqlClient.SqlDataReader
            Dim I As Integer
            DR = SKDATA(STRSTR, STRDATA)
            I = 0
            Do While DR.Read
                If Not DR.Item("Name") Is DBNull.Value Then
                    ' LSet pads or truncates the name to exactly 100 characters. The backquote
                    ' therefore always sits at position 101, ahead of the code that the lookup
                    ' handlers parse.
                    combo.Items.Add((LSet(IIf(DR.Item("Name") & "" = "", "", Trim(DR.Item("Name") & "")), 100) & "" & "`" & IIf(DR.Item("Code") & "" = "", "", DR.Item("Code") & "")))
                End If
                I = I + 1
            Loop
            DR.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Drops the view named STRSTR if one exists, otherwise the table of that name, so at most one
    ''' object is dropped. The connection is closed and reopened first so the command starts from a
    ''' known state. The command is then executed a second time as a reader, and that reader is
    ''' returned for the caller to close.
    ''' </summary>
    Function SKCLEAR(ByVal STRSTR As String, ByVal STRDATA As SqlClient.SqlConnection) As SqlClient.SqlDataReader
        Dim CMD As New SqlClient.SqlCommand("if exists (select * from sysobjects where type='v' and name='" & STRSTR & "') drop view " & STRSTR & " else if exists (select * from sysobjects where type='u' and name='" & STRSTR & "') drop table " & STRSTR & "", STRDATA)
        If CMD.Connection.State <> ConnectionState.Closed Then CMD.Connection.Close()
        CMD.Connection.Open()
        CMD.ExecuteNonQuery()
        Return CMD.ExecuteReader
    End Function
    ''' <summary>
    ''' Runs any non-query SQL on a freshly reopened connection and returns True on success. On an
    ''' exception with a message, the user is asked whether to retry: Yes jumps back to L1 and
    ''' repeats the whole attempt, while No exits with the Boolean default of False.
    ''' </summary>
    Function SKCREATE(ByVal STRSTR As String, ByVal STRDATA As SqlClient.SqlConnection) As Boolean
L1:
        Try
            Dim CMD As SqlClient.SqlCommand
            CMD = New SqlClient.SqlCommand(STRSTR, STRDATA)
            If CMD.Connection.State <> ConnectionState.Closed Then CMD.Connection.Close()
            CMD.Connection.Open()
            CMD.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' Inside a Catch block VB fills the Err object from the caught exception, so
            ' Err.Description carries its message. A blank message skips the prompt and falls
            ' through to Return False.
            If Trim(Err.Description) <> "" Then
                If MsgBox(Err.Description & " Are You Retry", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    GoTo L1
                Else
                    Exit Function
                End If
            End If
        End Try
        Return False
    End Function
    ''' <summary>
    ''' The department code is whatever follows the first backquote, converted with Val. For
    ''' "Sales…`12" the code is 12. Text without a backquote or digits gives 0. The mail and SMS
    ''' boxes change only when a matching row is found; otherwise they keep their earlier values.
    ''' </summary>
    Private Sub CboDepartment_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.LostFocus
        Dim DR As SqlClient.SqlDataReader
        DR = SKDATA("select * from Department where DepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & "", ALLABEX.conset.MainCon)
        If DR.Read Then
            TxtDepartmentMailID.Text = DR!Email1 & ""
            TxtDepartmentSMS.Text = DR!Cell & ""

        End If


    End Sub
    Private Sub CboDepartment_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged
    End Sub
    Private Sub chkDepartmentSMS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDepartmentSMS.CheckedChanged
    End Sub
    ''' <summary>
    ''' Sending a Tab makes Enter advance to the next control in tab order, as Tab itself would.
    ''' </summary>
    Private Sub chkDepartmentSMS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkDepartmentSMS.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{Tab}")
        End If
    End Sub
    Private Sub chkPersonSMS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkPersonSMS.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{Tab}")
        End If
    End Sub
    Private Sub ChkDefaultSMS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkDefaultSMS.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{Tab}")
        End If

    End Sub
    Private Sub chkBranchSMS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkBranchSMS.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{Tab}")
        End If

    End Sub
    Private Sub TxtOthSMS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthSMS.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{Tab}")
        End If
    End Sub
    Private Sub cboProject_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Same backquote parsing as the department lookup, but against Operator by Oper_Code, reading
    ''' the Email column rather than Email1.
    ''' </summary>
    Private Sub cboPerson_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPerson.LostFocus
        Dim DR As SqlClient.SqlDataReader
        DR = SKDATA("select * from Operator where Oper_Code=" & Val(Trim(Mid(cboPerson.Text, InStr(Trim(cboPerson.Text), "`") + 1))) & "", ALLABEX.conset.MainCon)
        If DR.Read Then
            TxtPersonMailID.Text = DR!Email & ""
            TxtPersonSMS.Text = DR!Cell & ""
        End If
    End Sub
    ''' <summary>
    ''' Same backquote parsing as the department lookup, applied to Branch by BranchCode.
    ''' </summary>
    Private Sub CboBranch_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.LostFocus
        Dim DR As SqlClient.SqlDataReader
        DR = SKDATA("select * from Branch where BranchCode=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", ALLABEX.conset.MainCon)
        If DR.Read Then
            TxtBranchMailID.Text = DR!Email1 & ""
            TxtBranchSMS.Text = DR!Cell & ""

        End If
    End Sub
    Private Sub chkstatus_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkstatus.CheckedChanged

    End Sub

    ''' <summary>
    ''' In EntMode 1 the status box is unchecked and locked, and focus jumps to Save. In other modes
    ''' TxtFinishedRemarks must be non-blank before the status box is enabled.
    ''' </summary>
    Private Sub TxtFinishedRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFinishedRemarks.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Entry mode 1 skips the remarks check entirely and sends focus straight to Save with
            ' the status cleared. In other modes focus reaches chkstatus only after the non-blank
            ' check passes.
            If EntMode = 1 Then
                chkstatus.Checked = False
                chkstatus.Enabled = False
                CmdSave.Enabled = True
                CmdSave.Focus()
            Else
                If Trim(TxtFinishedRemarks.Text) = "" Then
                    MsgBox("Please Fill Finished Remarks")
                Else
                    chkstatus.Enabled = True
                    chkstatus.Focus()
                End If
            End If

        End If

    End Sub

    Private Sub TxtFinishedRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFinishedRemarks.TextChanged
    End Sub
    Private Sub DataGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid.CellContentClick

    End Sub
    Private Sub DataGridTran_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridTran.CellContentClick

    End Sub
    ''' <summary>
    ''' Escape hides the details panel. E loads the live WorkDetails rows for the current
    ''' transaction, matched on TranID, RefNo, YearControl and Branch and excluding rows with de =
    ''' 'Y'. Each row overwrites the Panel3 fields, so the panel shows the last row in TranDate, Rno
    ''' order. With no rows, the fields keep their previous contents.
    ''' </summary>
    Private Sub DataGridTran_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridTran.KeyDown
        If e.KeyCode = Keys.Escape Then
            Panel2.Visible = False
        ElseIf e.KeyCode = Keys.E Then
            Panel3.Visible = True
            Dim DR As SqlClient.SqlDataReader
            DR = SKDATA("select GetDate() as GDate,* from WorkDetails where isnull(de,'')<>'Y' and TranID=" & Val(DataGridTran.Item("TranId", DataGridTran.CurrentRow.Index).Value) & " and RefNo=" & Val(DataGridTran.Item("RefNo", DataGridTran.CurrentRow.Index).Value) & " and YearControl ='" & Replace(Trim(DataGridTran.Item("Yearcontrol", DataGridTran.CurrentRow.Index).Value), "'", "''") & "' and Branch=" & Val(DataGridTran.Item("Branch", DataGridTran.CurrentRow.Index).Value) & " order by TranDate,Rno ", ALLABEX.conset.TranCon)
            R = 0
            Do While DR.Read
                ' The transaction date comes from the server's GetDate rather than the stored row.
                ' Formatting it to day, month and year before assigning it drops the time part.
                DtpTranDateE.Value = Format(DR!Gdate, "dd/MMM/yyyy")
                DtpDueDateE.Value = Format(DR!duedate, "dd/MMM/yyyy")
                TxtWorkDetailsE.Text = DR!workdetail & ""
                TxtTranIDE.Text = DR!tranid & ""
                ' Remarks are cleared so each amendment must carry a fresh remark before
                ' TxtRemarksE accepts Enter.
                TxtRemarksE.Text = ""
                R = R + 1
            Loop
            DtpDueDateE.Focus()

        End If

    End Sub
    Private Sub DataGridDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridDetails.KeyDown
        If e.KeyCode = Keys.Escape Then
            Panel2.Visible = False
        End If
    End Sub
    Private Sub CboDepartmentR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepartmentR.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranchR.Focus()
        End If

    End Sub
    Private Sub CboDepartmentR_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartmentR.SelectedIndexChanged

    End Sub
    Private Sub CboBranchR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchR.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboPersonR.Focus()
        End If
    End Sub
    Private Sub CboPersonR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPersonR.KeyDown
        If e.KeyCode = Keys.Enter Then
            ViewPopUP()
        End If
    End Sub
    ''' <summary>
    ''' Runs after every key release, so moving between rows with the arrow keys refreshes the
    ''' details grid. It exits for an empty grid and for the last row index (RowCount - 1), leaving
    ''' the details hidden in those cases.
    ''' </summary>
    Private Sub DataGridTran_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridTran.KeyUp
        DataGridDetails.Visible = False
        If DataGridTran.RowCount = 0 Then Exit Sub
        If DataGridTran.CurrentRow.Index < 0 Or DataGridTran.CurrentRow.Index >= DataGridTran.RowCount - 1 Then
            Exit Sub
        End If
        MainForm.RSS = SKDATA("select * from WorkDetails order by TranDate,TranID ", conset.TranCon)
        MainForm.RSS.Close()

        Dim PoDa As SqlClient.SqlDataAdapter
        ' The numeric keys are embedded with Val, which turns non-numeric cells into 0, while
        ' YearControl is passed as the @YearControl parameter.
        PoDa = New SqlClient.SqlDataAdapter(" select * from WorkDetails where isnull(de,'')<>'Y' and   TranID=" & Val(DataGridTran.Item("TranId", DataGridTran.CurrentRow.Index).Value) & " and RefNo=" & Val(DataGridTran.Item("RefNo", DataGridTran.CurrentRow.Index).Value) & " and YearControl =@YearControl and Branch=" & Val(DataGridTran.Item("Branch", DataGridTran.CurrentRow.Index).Value) & " order by TranDate,Rno ", ALLABEX.conset.TranCon)
        PoDa.SelectCommand.Parameters.AddWithValue("@YearControl", Trim(DataGridTran.Item("Yearcontrol", DataGridTran.CurrentRow.Index).Value))
        Dim DaDs As DataSet
        DaDs = New DataSet
        PoDa.Fill(DaDs, "SKWorkDetails" & ALLABEX.conset.Node_Id)
        With DataGrid.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .BackColor = Color.Yellow
            .ForeColor = Color.Red
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataGridDetails


            .DataSource = DaDs.Tables("SKWorkDetails" & ALLABEX.conset.Node_Id)
            .Refresh()

            ' Widths are set by column position from select *, so the grid needs at least seven
            ' columns; otherwise the indexer throws.
            .Columns(0).Width = 250
            .Columns(1).Width = 75
            .Columns(2).Width = 25
            .Columns(3).Width = 50
            .Columns(4).Width = 75
            .Columns(5).Width = 50
            .Columns(6).Width = 150
        End With


        DataGridDetails.Visible = True
        ' Focus returns to DataGridTran so that further key presses keep navigating the
        ' transaction list.
        DataGridTran.Focus()
    End Sub
    ''' <summary>
    ''' Nothing is saved until the remarks are non-blank and the user confirms. The amendment is
    ''' stored as a new WorkDetails row carrying the same keys rather than as an update. Because the
    ''' E key loads rows in TranDate, Rno order, the latest entry is the one shown next time.
    ''' </summary>
    Private Sub TxtRemarksE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarksE.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtRemarksE.Text) = "" Then
                MsgBox("Please Fill Remarks")
                TxtRemarksE.Focus()
                Exit Sub
            End If
            If MsgBox("Do You Want Update Your Details", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?") = MsgBoxResult.Yes Then


                ' StrColumn and StrInsert are built in step, so each column name lines up with its
                ' value. Text values have single quotes doubled, and numeric keys go through Val,
                ' for example Branch 3 and RefNo 45 give "3,45," in the value list.
                StrColumn = "TranDate,"
                StrInsert = "'" & Format(DtpTranDateE.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn + "DueDate,"
                StrInsert = StrInsert + "'" & Format(DtpDueDateE.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn + "Remarks,"
                StrInsert = StrInsert + "'" & Replace(Trim(TxtRemarksE.Text), "'", "''") & "',"
                StrColumn = StrColumn + "WorkDetail,"
                StrInsert = StrInsert + "'" & Replace(Trim(TxtWorkDetailsE.Text), "'", "''") & "',"
                StrColumn = StrColumn + "Branch,"
                StrInsert = StrInsert + "" & Val(DataGridTran.Item("Branch", DataGridTran.CurrentRow.Index).Value) & ","
                StrColumn = StrColumn + "RefNo,"
                StrInsert = StrInsert + "" & Val(DataGridTran.Item("RefNo", DataGridTran.CurrentRow.Index).Value) & ","
                StrColumn = StrColumn + "TranID,"
                StrInsert = StrInsert + "" & Val(DataGridTran.Item("TranId", DataGridTran.CurrentRow.Index).Value) & ","
                StrColumn = StrColumn + "YearControl,"
                StrInsert = StrInsert + "'" & Replace(Trim(DataGridTran.Item("Yearcontrol", DataGridTran.CurrentRow.Index).Value), "'", "''") & "',"
                StrColumn = StrColumn + "ProjectCode,"
                StrInsert = StrInsert + "" & Val(DataGridTran.Item("ProjectCode", DataGridTran.CurrentRow.Index).Value) & ","
                StrColumn = StrColumn + "Node_Id,"
                StrInsert = StrInsert + "'" & Trim(ALLABEX.conset.Node_Id) & "',"
                StrColumn = StrColumn + "UpStaff,"
                StrInsert = StrInsert + "" & Val(ALLABEX.conset.UserCode) & ","
                StrColumn = StrColumn + "updated,"
                StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "uptime,"
                ' Hour, minute and second are not zero-padded, so 9:05:07 is stored as "9:5:7".
                StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn + "edi,"
                ' edi records whether the row was added in entry mode 2. de is always 'N', so the
                ' new row passes the isnull(de,'')<>'Y' filter used by both detail queries.
                If EntMode = 2 Then
                    StrInsert = StrInsert + "'" & "Y" & "',"
                Else
                    StrInsert = StrInsert + "'" & "N" & "',"
                End If
                StrColumn = StrColumn + "de"
                StrInsert = StrInsert + "'" & "N" & "'"
                ' Mail handling runs only when the insert succeeds. A failed insert that the user
                ' declines to retry leaves the panel open for another attempt.
                If SKCREATE("insert into WorkDetails(" & StrColumn & ") values (" & StrInsert & ")", ALLABEX.conset.TranCon) = True Then

                    Dim EmailPort As String
                    Dim EmailServerName As String
                    Dim EmailUser As String
                    Dim EmailPassword As String
                    Dim seFrom As String

                    ' Server name and port come from the parameter store via SKPARAMCONTROL, and
                    ' blank values fall back to the hard-coded defaults just below. CInt later
                    ' requires the port text to be numeric.
                    EmailPort = Trim(conset.SKPARAMCONTROL("EMAILSERVERPORTNO", "PARAMTEXT"))
                    EmailServerName = Trim(conset.SKPARAMCONTROL("EMAILSERVERNAME", "PARAMTEXT"))
                    If Trim(EmailServerName) = "" Then
                        EmailServerName = "smtp.gmail.com"
                    End If
                    If Trim(EmailPort) = "" Then
                        EmailPort = "587"
                    End If
                    EmailUser = ""
                    EmailPassword = ""
                    seFrom = "Work Scheduler"

                    ' The SMTP client is built and the message sent only when both the user name
                    ' and the password are non-blank.
                    If Trim(EmailUser) <> "" And Trim(EmailPassword) <> "" Then

                        Dim sg As New SmtpClient
                        sg.Credentials = New Net.NetworkCredential(EmailUser, EmailPassword)
                        sg.Port = CInt(EmailPort)
                        sg.Host = EmailServerName
                        sg.EnableSsl = True

                        Dim mail As New MailMessage
                        mail = New MailMessage

                        Dim MailID() As String
                        Dim DeaultMailIDcolion As Byte


                        ' TxtDeaultMailID is split on commas, and each piece, untrimmed, is added
                        ' as a separate To address. An empty or malformed piece makes MailAddress
                        ' parsing throw.
                        MailID = TxtDeaultMailID.Text.Split(",")


                        mail.From = New MailAddress(EmailUser, seFrom, System.Text.Encoding.UTF8)

                        For DeaultMailIDcolion = 0 To MailID.Length - 1

                            mail.To.Add(MailID(DeaultMailIDcolion))
                        Next


                        mail.Subject = "Work Details Change TranId : " & Val(TxtTranIDE.Text)
                        mail.Body = TxtWorkDetailsE.Text & " Change : " & Trim(TxtRemarksE.Text) & " DueDate : " & Format(DtpDueDateE.Value, "dd/MMM/yyyy")
                        mail.DeliveryNotificationOptions = System.Net.Mail.DeliveryNotificationOptions.OnFailure
                        mail.ReplyTo = New System.Net.Mail.MailAddress(TxtDeaultMailID.Text)

                        sg.Send(mail)

                    End If

                    ' The success message follows any successful insert, whether or not a mail was
                    ' sent. The panel then closes and focus returns to the transaction grid.
                    MsgBox("UpDate Sucess")

                    Panel3.Visible = False
                    DataGridTran.Focus()
                End If
            Else
                TxtRemarksE.Focus()
            End If
        End If
    End Sub
    Private Sub TxtRemarksE_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarksE.TextChanged

    End Sub
    ''' <summary>
    ''' Enter moves on to the remarks box, while Escape closes Panel3 without writing anything.
    ''' </summary>
    Private Sub DtpDueDateE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDueDateE.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRemarksE.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            Panel3.Visible = False
            DataGridTran.Focus()
        End If

    End Sub

    Private Sub DtpDueDateE_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDueDateE.ValueChanged

    End Sub
    Private Sub CboPersonR_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPersonR.SelectedIndexChanged
    End Sub
End Class
