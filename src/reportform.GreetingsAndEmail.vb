' Turns the checked rows of LstAll into output: printed date stickers, printed greetings for
' customers found by code, or emails carrying birthday or wedding text. Both print routines set
' Currow to the checked row's index just before each Print call, and GreetingsPrint raises
' Greetings only for the duration of that call. The email handler reads the sender account, server
' and port from parameter control and falls back to default server settings. It moves imgfish
' across PanelPrgBar as a progress bar.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Imports System.Windows.Forms.ListView
Imports System.Text
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Runtime.InteropServices


Partial Friend Class reportform
    Inherits System.Windows.Forms.Form

    'For Stickers Print
    Private Sub DatePrint()
        Dim j As Integer = 0
        ' Sticker offsets come from parameter control; Val turns a missing or non-numeric value
        ' into 0.
        DateTop = Val(SKPARAMCONTROL("GREETINGSDATETOP", "ParamLong"))
        DateLeft = Val(SKPARAMCONTROL("GREETINGSDATELEFT", "ParamLong"))
        ' Cancelling the dialog stops the routine before any page is printed.
        If SKPrintDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        PrintName = SKPrintDialog.PrinterSettings.PrinterName
        SKPrint1.PrinterSettings.PrinterName = PrintName
        SKPrint1.PrinterSettings.Copies = 1
        ' One print job runs per checked row, and Currow is the only link between the job and its
        ' row.
        For j = 0 To LstAll.Items.Count - 1
            If LstAll.Items(j).Checked = False Then
            Else
                Currow = j
                Call SKPrint1.Print()
            End If
        Next

    End Sub

    Private Sub GreetingsPrint()
        Dim j As Integer = 0

        If SKPrintDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        PrintName = SKPrintDialog.PrinterSettings.PrinterName
        SKPrint.PrinterSettings.PrinterName = PrintName
        SKPrint.PrinterSettings.Copies = 1
        For j = 0 To LstAll.Items.Count - 1
            If LstAll.Items(j).Checked = False Then
            Else
                ' Column 12 holds the customer code; Val makes non-numeric text 0, so the query
                ' then looks for cuscode=0.
                StrStr = "select *  from customer where cuscode=" & Val(LstAll.Items(j).SubItems(12).Text)
                MainForm.StrSql = New SqlClient.SqlCommand(StrStr, MainCon)
                ' A nonzero State means the shared connection is still open, so it is closed first
                ' and Open does not fail.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                r = 0
                ' A greeting is printed only when the customer row exists, so unknown codes are
                ' silently skipped.
                If MainForm.RSS.Read Then
                    Greetings = True
                    Currow = j
                    Call SKPrint.Print()
                    Greetings = False
                End If
                ' The reader is closed on every pass because the next row reuses the same
                ' connection.
                MainForm.RSS.Close()
            End If
        Next

    End Sub

    Dim Greetings As Boolean

    Private Sub cmdemail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdemail.Click
        Dim Address As String = LCase(SKPARAMCONTROL("EMAIL_ID", "PARAMTEXT"))
        Dim Password As String = SKPARAMCONTROL("EMAIL_PASSWORD", "PARAMTEXT")
        Dim Server As String
        Dim Port As String = Trim(SKPARAMCONTROL("EMAILSERVERPORTNO", "PARAMTEXT"))
        Server = Trim(SKPARAMCONTROL("EMAILSERVERNAME", "PARAMTEXT"))
        ' Blank settings fall back to Gmail's SMTP host on port 587.
        If Trim(Server) = "" Then Server = "smtp.gmail.com"
        If Trim(Port) = "" Then Port = "587"
        ' Both the address and the password must be set, otherwise only the message at the end is
        ' shown.
        If Trim(Address) <> "" And Trim(Password) <> "" Then
            Dim j As Integer = 0
            Dim lst As ListView = LstAll
            PanelPrgBar.Visible = True
            PanelPrgBar.Refresh()
            imgfish.Visible = True
            Dim pcnt As Double = 0
            imgfish.Left = 54 * -1
            imgfish.Refresh()
            ' The image moves 480 pixels over all rows: with 4 rows, pstep is 120 and Left goes
            ' 120, 240, 360, 480.
            Dim pstep As Double = 480 / lst.Items.Count

            For j = 0 To lst.Items.Count - 1
                imgfish.Refresh()
                If LstAll.Items(j).Checked = False Then
                Else
                    ' Column 10 holds the recipient addresses; checked rows with no address send
                    ' nothing but still advance the progress image.
                    If Len(Trim(lst.Items(j).SubItems(10).Text)) > 0 Then
                        Dim Smtp As New SmtpClient
                        Smtp.Credentials = New System.Net.NetworkCredential(Address, Password)
                        ' Port is a string converted implicitly here, which Option Strict Off
                        ' allows.
                        Smtp.Port = Port
                        Smtp.Host = Server
                        Smtp.EnableSsl = True
                        mail = New MailMessage
                        TXTEMAIL.Text = LCase(Trim(lst.Items(j).SubItems(10).Text))

                        Dim mails() As String = TXTEMAIL.Text.Split(",")

                        Try


                            mail.From = New MailAddress(Address, COM, System.Text.Encoding.UTF8)
                            For c As Byte = 0 To mails.Length - 1
                                mail.To.Add(mails(c))
                            Next
                            ' MainForm.rep 13 marks birthday lists and 14 marks wedding lists; any
                            ' other value gets a generic subject.
                            If MainForm.rep = 13 Then
                                mail.Subject = "BIRTH DAY GREETINGS"
                            ElseIf MainForm.rep = 14 Then
                                mail.Subject = "WEDDING DAY GREETINGS"
                            Else
                                mail.Subject = "MESSAGE"
                            End If
                            ' Wedding rows (W in column 14) carry the wedding text, as in cmdSMS.
                            mail.Body = IIf(UCase(Trim(lst.Items(j).SubItems(14).Text)) = "W", TxtWedMsg.Text, TxtSMSmsg.Text)
                            If MainForm.rep = 13 Then
                                ' The greeting image is attached only if it exists in SKCurDir.
                                If Dir$(SKCurDir & "\BIRTHDAY.GIF") <> "" Then mail.Attachments.Add(New System.Net.Mail.Attachment(SKCurDir & "\BIRTHDAY.GIF"))
                            End If
                            If MainForm.rep = 14 Then
                                If Dir$(SKCurDir & "\WEDDINGDAY.GIF") <> "" Then mail.Attachments.Add(New System.Net.Mail.Attachment(SKCurDir & "\WEDDINGDAY.GIF"))
                            End If

                            mail.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure
                            mail.ReplyTo = New MailAddress(Address)
                            Smtp.Send(mail)
                        Catch ex As Exception
                            ' A failed send only shows the error, and the loop goes on with the
                            ' next row.
                            MsgBox(ex.ToString)
                        Finally
                            ' The message and client are created and disposed for each row, so no
                            ' connection is kept between sends.
                            mail.Dispose()
                            Smtp.Dispose()
                        End Try
                    End If
                End If
                ' The step is added for every row, checked or not, so the image reaches the end.
                pcnt = pcnt + pstep
                imgfish.Left = pcnt

            Next
            PanelPrgBar.Visible = False
            imgfish.Visible = False
            MsgBox("Finished EMAIL Send")
        Else
            MsgBox("Set EmailId, Email Password in Parameter Control")
        End If

    End Sub

    Private Sub TxtSMSmsg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSMSmsg.KeyDown

    End Sub
    Private Sub TxtSMSmsg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSMSmsg.TextChanged
    End Sub
    ''' <summary>
    ''' This field holds the LstAll row index that is being printed.
    ''' </summary>
    Private Currow As Integer
    Dim DateTop As Integer
    Dim DateLeft As Integer

    Private Sub LstAll_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAll.SelectedIndexChanged
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        PanelStickerPrint.Visible = False
    End Sub
    Dim PrintName As String


End Class
