' Prints customer details for the form's list views through two PrintDocument handlers. SKPrint
' either draws one greeting address block for LstAll row Currow, read from the customer table, or
' draws two-column sticker lines from LstSticker starting at Currow, across as many pages as
' needed. SKPrint1 draws a date and name block for LstAll row Currow. PassBookPrint asks for a
' printer and starts SKPrint. The handlers share Currow, Greetings, MainCon, and MainForm's StrSql
' and RSS, and a timer closes the program once MainForm's from-date passes its to-date.
Partial Class reportform
    Inherits System.Windows.Forms.Form

    Dim mail As Net.Mail.MailMessage = New Net.Mail.MailMessage
    Dim r As Integer = 0
    ''' <summary>
    ''' Holds the customer query text that the greeting branch builds before it runs the query.
    ''' </summary>
    Dim StrStr As String = ""


    Private Sub SKPrint_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim Row, LineStep As Integer
        Dim Tmpdes As String
        Dim Tmpsize As Integer
        Dim I As Integer = 0
        ' Val returns 0 for empty or non-numeric text, so that input falls back to size 8 on the
        ' next line.
        Tmpsize = Val(TxtFontSize.Text)
        If Val(Tmpsize) = 0 Then Tmpsize = 8
        Dim printFont As New Font("Lucida Console", Tmpsize, FontStyle.Bold)
        ' LineStep is the vertical step between sticker lines for the chosen size. At size 10 and
        ' TxtTop 20, the fourth line (I = 3) is drawn at 3 * 17 + 20 = 71. Sizes other than 8, 10,
        ' 11 and 12 use the size-8 step of 10.
        If Val(Tmpsize) = 8 Then
            LineStep = 10
        ElseIf Val(Tmpsize) = 10 Then
            LineStep = 17
        ElseIf Val(Tmpsize) = 11 Then
            LineStep = 19
        ElseIf Val(Tmpsize) = 12 Then
            LineStep = 21
        Else
            LineStep = 10
        End If
        ' Greeting mode prints a single address block for the current LstAll row on one page, and
        ' ignores LstSticker.
        If Greetings = True Then
            Row = Currow
            ' Each block line sits 30 units below the previous one, so the third drawn line (I =
            ' 2) lands at StartTop + 60.
            Dim StartTop As Integer = Val(conset.SKPARAMCONTROL("GREETINGSTOP", "ParamLong"))
            Dim StartLeft As Integer = Val(conset.SKPARAMCONTROL("GREETINGSLEFT", "ParamLong"))
            ' The customer code comes from SubItems(12) of the current row. Val turns non-numeric
            ' text into 0.
            StrStr = "select *  from customer where cuscode=" & Val(LstAll.Items(Row).SubItems(12).Text)
            MainForm.StrSql = New SqlClient.SqlCommand(StrStr, MainCon)
            ' The connection is closed first because Open throws on a connection that is already
            ' open.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read Then
                Dim tmp As String = ""
                ' In VB, concatenating a DBNull field with "" yields "", so a null CusName is
                ' treated as blank throughout.
                If Trim(IIf(MainForm.RSS("CusName") & "" = "", "", MainForm.RSS("CusName"))) <> ("") Then tmp = IIf(MainForm.RSS("CusName") & "" = "", "", MainForm.RSS("CusName"))
                ' When the stored name matches the list name, ignoring case, one titled line is
                ' drawn. Otherwise the list name gets the title and any stored name follows on its
                ' own line.
                If UCase(Trim(tmp)) = UCase(Trim(LstAll.Items(Row).SubItems(1).Text)) Then
                    tmp = "MR/MRS/MS " & tmp
                    If Trim(tmp) <> " then" Then
                        e.Graphics.DrawString(tmp, TxtFont1.Font, System.Drawing.Brushes.Blue, StartLeft + 0, I * 30 + StartTop)
                        I = I + 1
                    End If
                Else
                    tmp = "MR/MRS/MS " & Trim(LstAll.Items(Row).SubItems(1).Text)
                    If Trim(tmp) <> " then" Then
                        e.Graphics.DrawString(tmp, TxtFont1.Font, System.Drawing.Brushes.Blue, StartLeft + 0, I * 30 + StartTop)
                        I = I + 1
                    End If

                    If Trim(IIf(MainForm.RSS("CusName") & "" = "", "", MainForm.RSS("CusName"))) <> "" Then
                        tmp = IIf(MainForm.RSS("CusName") & "" = "", "", MainForm.RSS("CusName"))
                        e.Graphics.DrawString(Trim(tmp), TxtFont1.Font, System.Drawing.Brushes.Blue, StartLeft + 0, I * 30 + StartTop)
                        I = I + 1
                    End If
                End If


                If Trim(IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))) <> "" Then
                    Tmp = IIf(MainForm.RSS("sof") & "" = "", "", "S/o." & MainForm.RSS("sof"))
                    e.Graphics.DrawString(Trim(Tmp), TxtFont1.Font, System.Drawing.Brushes.Blue, StartLeft + 0, I * 30 + StartTop)
                    I = I + 1
                End If
                If Trim(IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))) <> "" Then
                    Tmp = IIf(MainForm.RSS("cof") & "" = "", "", "C/o." & MainForm.RSS("cof"))
                    e.Graphics.DrawString(Trim(Tmp), TxtFont1.Font, System.Drawing.Brushes.Blue, StartLeft + 0, I * 30 + StartTop)
                    I = I + 1
                End If
                ' The door number is joined to Add1 with ", " only when it is present, so a lone
                ' Add1 prints without a leading comma.
                If Trim(IIf(MainForm.RSS("DoorNo") & "" = "", "", MainForm.RSS("DoorNo") & ", ") & IIf(MainForm.RSS("Add1") & "" = "", "", MainForm.RSS("Add1"))) <> "" Then
                    Tmp = IIf(MainForm.RSS("DoorNo") & "" = "", "", MainForm.RSS("DoorNo") & ", ") & IIf(MainForm.RSS("Add1") & "" = "", "", MainForm.RSS("Add1"))
                    e.Graphics.DrawString(Trim(Tmp), TxtFont1.Font, System.Drawing.Brushes.Blue, StartLeft + 0, I * 30 + StartTop)
                    I = I + 1
                End If
                If Trim(IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))) <> "" Then
                    Tmp = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                    e.Graphics.DrawString(Trim(Tmp), TxtFont1.Font, System.Drawing.Brushes.Blue, StartLeft + 0, I * 30 + StartTop)
                    I = I + 1
                End If
                If Trim(IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))) <> "" Then
                    Tmp = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                    e.Graphics.DrawString(Trim(Tmp), TxtFont1.Font, System.Drawing.Brushes.Blue, StartLeft + 0, I * 30 + StartTop)
                    I = I + 1
                End If
                If Trim(IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))) <> "" Then
                    Tmp = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                    e.Graphics.DrawString(Trim(Tmp), TxtFont1.Font, System.Drawing.Brushes.Blue, StartLeft + 0, I * 30 + StartTop)
                    I = I + 1
                End If

                If Trim(IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city"))) <> "" Then
                    Tmp = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city"))
                    e.Graphics.DrawString(Trim(Tmp), TxtFont1.Font, System.Drawing.Brushes.Blue, StartLeft + 0, I * 30 + StartTop)
                    I = I + 1
                End If

                ' The cell and phone numbers share one line, separated by three spaces when both
                ' exist.
                If Trim(IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell") & "   ") & IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))) <> "" Then
                    Tmp = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell") & "   ") & IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                    e.Graphics.DrawString(Trim(Tmp), TxtFont1.Font, System.Drawing.Brushes.Blue, StartLeft + 0, I * 30 + StartTop)
                    I = I + 1
                End If
                If Trim(IIf(MainForm.RSS("email") & "" = "", "", MainForm.RSS("email"))) <> "" Then
                    Tmp = IIf(MainForm.RSS("email") & "" = "", "", MainForm.RSS("email"))
                    e.Graphics.DrawString(Trim(Tmp), TxtFont1.Font, System.Drawing.Brushes.Blue, StartLeft + 0, I * 30 + StartTop)
                    I = I + 1
                End If
            End If
            e.HasMorePages = False
        Else
            With LstSticker
                I = 0
                ' Currow carries the first unprinted row between successive PrintPage calls, so
                ' each page resumes where the last one stopped.
                For Row = Currow To (LstSticker.Items.Count - 1)
                    If I > 0 AndAlso I >= Val(TxtNoLinesPrintPerPageH.Text) Then
                        For BlankLine As Integer = I To Val(TxtNoLinesPerPageH.Text)
                            Tmpdes = ""
                            e.Graphics.DrawString(Tmpdes, printFont, System.Drawing.Brushes.Black, 0 + Val(TxtLeft.Text), (I * LineStep) + Val(TxtTop.Text))
                        Next
                        Currow = Row
                        I = 0
                        e.HasMorePages = True
                        ' The font is disposed here because Exit Sub skips the Dispose at the end
                        ' of the method.
                        printFont.Dispose()
                        Exit Sub
                    End If
                    ' Each line joins SubItems 1 and 2, with LSet padding or cutting each to
                    ' TxtNoLettersPerLblV characters. With a width of 5 and 2 spaces, "AB" and
                    ' "CDEFGH" print as "AB   " + "  " + "CDEFG".
                    Tmpdes = LSet(Trim(LstSticker.Items.Item(Row).SubItems(1).Text), Val(TxtNoLettersPerLblV.Text))
                    Tmpdes = Tmpdes & Space(Val(TxtNoSpacePerLblV.Text))
                    Tmpdes = Tmpdes & LSet(Trim(LstSticker.Items.Item(Row).SubItems(2).Text), Val(TxtNoLettersPerLblV.Text))
                    e.Graphics.DrawString(Tmpdes, printFont, System.Drawing.Brushes.Black, 0 + Val(TxtLeft.Text), (I * LineStep) + Val(TxtTop.Text))
                    I = I + 1
                Next
                ' Reaching the end of LstSticker ends the print job.
                e.HasMorePages = False
            End With
        End If
        printFont.Dispose()
    End Sub
    Private Sub PassBookPrint()
        ' Cancelling the dialog prints nothing. Otherwise the chosen printer is copied, the copy
        ' count is forced to 1, and Print raises SKPrint_PrintPage.
        If SKPrintDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
        SKPrint.PrinterSettings.Copies = 1
        SKPrint.Print()
    End Sub


    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick

        ' The timer is disabled before the message box so that further ticks don't raise more
        ' messages while it is shown. End then stops the whole program.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If

    End Sub


    Private Sub SKPrint1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint1.PrintPage
        Dim Row As Integer = 0
        Dim Strl As String
        Dim Tmp As String
        Dim col As Integer = 0
        Dim n As Integer
        Row = Currow
        ' A blank SubItems(7) yields a page with nothing drawn, since HasMorePages is still set to
        ' False.
        If Trim(LstAll.Items(Row).SubItems(7).Text) <> "" Then
            Strl = "DATE   : "
            ' DateLeft sets the horizontal offset and DateTop the vertical one. n starts at 0, so
            ' the first line is drawn at DateTop.
            e.Graphics.DrawString(Trim(Strl), TxtFont1.Font, System.Drawing.Brushes.Blue, DateLeft + 0, (n * 30 + DateTop))
            ' The last four characters of SubItems(7) are replaced by the four-digit year of this
            ' form's DtpToDate. The result is drawn in red 100 units right of the label on the
            ' same line.
            Tmp = Mid(Trim(LstAll.Items(Row).SubItems(7).Text), 1, Len(Trim(LstAll.Items(Row).SubItems(7).Text)) - 4) & Format(DtpToDate.Value, "yyyy")
            e.Graphics.DrawString(Trim(Tmp), TxtFont1.Font, System.Drawing.Brushes.Red, DateLeft + 100, (n * 30 + DateTop))
            n = n + 1
            ' The uppercased list name goes on the second line, at DateTop + 30, and only when it
            ' is non-blank.
            Tmp = UCase(Trim(LstAll.Items(Row).SubItems(1).Text))
            If Trim(Tmp) <> "" Then
                Tmp = "NAME : " & Tmp
                e.Graphics.DrawString(Tmp, TxtFont1.Font, System.Drawing.Brushes.Blue, DateLeft + 0, (n * 30 + DateTop))
                n = n + 1
            End If
        End If
        e.HasMorePages = False
    End Sub
    Private Sub TxtWedMsg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWedMsg.KeyDown
    End Sub
    Private Sub TxtWedMsg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWedMsg.TextChanged
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub TxtTop_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTop.TextChanged
    End Sub

End Class
