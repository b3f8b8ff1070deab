' Builds two-across address stickers from the customers checked in LstAll. It prints them either
' through the SKPrint print document or as a padded text file that a batch file sends to the
' printer. The click handler first lays the labels into LstSticker, one list row per printed line.
' The left label goes in subitem 1 and the right label in subitem 2, and both output paths read
' from that list. Label height, width and page length come from the form's text boxes, read with
' Val so blank input counts as 0.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Partial Friend Class reportform
    Inherits System.Windows.Forms.Form

    Private Sub CmdStickerPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStickerPrint.Click
        Dim Rollno As Integer
        Dim Peoplecurrline, Peoplecolline, No As Integer
        Dim Printcounter As Boolean
        Dim Pagerow As Integer
        Rollno = 0
        Peoplecolline = 0
        Greetings = False
        With LstSticker
            .Visible = False
            .Clear()
            ' The first column holds the customer code on a label's first row and is 1 pixel wide,
            ' so the visible columns are Details (left label) and Details1 (right label).
            .Columns.Add("CusNo", 1, HorizontalAlignment.Left)
            .Columns.Add("Details", 200, HorizontalAlignment.Left)
            .Columns.Add("Details1", 200, HorizontalAlignment.Left)
            Peoplecurrline = 0
            For Rollno = 0 To LstAll.Items.Count - 1
                ' Unchecked rows jump to TSS and are left out.
                If LstAll.Items(Rollno).Checked <> True Then GoTo TSS
                ' Val turns the subitem text into a number, so text that is not numeric queries
                ' code 0.
                StrStr = "select *  from customer where cuscode=" & Val(LstAll.Items(Rollno).SubItems(12).Text) & ""
                MainForm.StrSql = New SqlCommand(StrStr, MainCon)
                ' MainCon is shared, so it is closed if it was left open before being opened for
                ' this command.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                r = 0
                Do While MainForm.RSS.Read
                    ' Labels alternate between columns. With 7 lines and 2 spaces per label
                    ' (height 9), the first record fills rows 0–8 in column 1 and leaves
                    ' Peoplecurrline at 9. The second steps back 9 to row 0 and fills subitem 2 of
                    ' the same rows. The third resets the column and appends rows 9–17. The first
                    ' record skips the step back because Peoplecurrline is 0.
                    If Peoplecolline = 2 Then
                        Peoplecolline = 0
                    ElseIf Peoplecurrline > 0 Then
                        Peoplecurrline = Peoplecurrline - (Val(TxtNoLinesPerLblH.Text) + Val(TxtNoSpacePerLblH.Text))
                    End If
                    Peoplecolline = Peoplecolline + 1

                    No = 0
                    If Trim(IIf(MainForm.RSS("CusName") & "" = "", "", MainForm.RSS("CusName"))) <> "" Then
                        No = No + 1
                        ' New rows are added only for column 1; column 2 writes into the rows the
                        ' left label created.
                        If Peoplecolline = 1 Then .Items.Add(MainForm.RSS("CusCode"))
                        ' The numeric text given to SubItems.Add is overwritten at once, and the
                        ' new subitem lands at index 1 or 2 to match the column. A missing
                        ' salutation prints as Mr/Mrs.
                        .Items(Peoplecurrline).SubItems.Add(0 + Peoplecolline).Text = IIf(MainForm.RSS("Salutation") & "" = "", "Mr/Mrs", MainForm.RSS("Salutation")) & "." & IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname"))
                        Peoplecurrline = Peoplecurrline + 1
                    End If


                    If Trim(IIf(MainForm.RSS("DoorNo") & "" = "", "", MainForm.RSS("DoorNo") & ", ") & IIf(MainForm.RSS("Add1") & "" = "", "", MainForm.RSS("Add1"))) <> "" Then
                        No = No + 1
                        If Peoplecolline = 1 Then .Items.Add("")
                        ' LSet pads or cuts each address line to 37 characters; the name line is
                        ' not cut.
                        .Items(Peoplecurrline).SubItems.Add(0 + Peoplecolline).Text = LSet(Trim(IIf(MainForm.RSS("DoorNo") & "" = "", "", MainForm.RSS("DoorNo") & ", ") & IIf(MainForm.RSS("Add1") & "" = "", "", MainForm.RSS("Add1"))), 37)
                        Peoplecurrline = Peoplecurrline + 1
                    End If
                    If Trim(IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))) <> "" Then
                        No = No + 1
                        If Peoplecolline = 1 Then .Items.Add("")
                        .Items(Peoplecurrline).SubItems.Add(0 + Peoplecolline).Text = LSet(Trim(IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))), 37)
                        Peoplecurrline = Peoplecurrline + 1
                    End If

                    If Trim(IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))) <> "" Then
                        No = No + 1
                        If Peoplecolline = 1 Then .Items.Add("")
                        .Items(Peoplecurrline).SubItems.Add(0 + Peoplecolline).Text = LSet(Trim(IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))), 37)
                        Peoplecurrline = Peoplecurrline + 1
                    End If
                    If Trim(IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))) <> "" Then
                        No = No + 1
                        If Peoplecolline = 1 Then .Items.Add("")
                        .Items(Peoplecurrline).SubItems.Add(0 + Peoplecolline).Text = LSet(Trim(IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))), 37)
                        Peoplecurrline = Peoplecurrline + 1
                    End If
                    If Trim(IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & IIf(MainForm.RSS("pincode") & "" = "", "", "-" & MainForm.RSS("Pincode"))) <> "" Then
                        No = No + 1
                        If Peoplecolline = 1 Then .Items.Add("")
                        .Items(Peoplecurrline).SubItems.Add(0 + Peoplecolline).Text = LSet(Trim(IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & IIf(MainForm.RSS("pincode") & "" = "", "", "-" & MainForm.RSS("Pincode"))), 37)
                        Peoplecurrline = Peoplecurrline + 1
                    End If
                    If Trim(IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell") & "   ") & IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))) <> "" Then
                        No = No + 1
                        If Peoplecolline = 1 Then .Items.Add("")
                        .Items(Peoplecurrline).SubItems.Add(0 + Peoplecolline).Text = LSet(Trim(IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell") & "   ") & IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))), 37)
                        Peoplecurrline = Peoplecurrline + 1
                    End If
                    ' No counts the lines already filled, so blank rows pad the label to its full
                    ' height: 5 lines filled with height 9 adds 4 blanks. If a label fills more
                    ' lines than the height, no padding is added.
                    For No = No To Val(TxtNoLinesPerLblH.Text) + Val(TxtNoSpacePerLblH.Text) - 1
                        If Peoplecolline = 1 Then .Items.Add("")
                        .Items(Peoplecurrline).SubItems.Add(0 + Peoplecolline).Text = ""
                        Peoplecurrline = Peoplecurrline + 1
                    Next
                Loop
                MainForm.RSS.Close()
TSS:
            Next
            ' An odd number of labels leaves the last block of rows without a right label. Blanks
            ' fill subitem 2 there because the text-file output reads SubItems(2) on every row.
            If Peoplecolline = 1 Then
                Peoplecurrline = Peoplecurrline - (Val(TxtNoLinesPerLblH.Text) + Val(TxtNoSpacePerLblH.Text))
                For No = 0 To Val(TxtNoLinesPerLblH.Text) + Val(TxtNoSpacePerLblH.Text) - 1
                    .Items(Peoplecurrline).SubItems.Add(0 + Peoplecolline).Text = ""
                    Peoplecurrline = Peoplecurrline + 1
                Next
            End If

            ' The default button is No.
            If MsgBox("Do You Want Lazer Print ", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Printcounter = True
                ' Cancelling the dialog ends without writing the text file.
                If SKPrintDialog.ShowDialog() <> DialogResult.OK Then GoTo PrintEnd
                PrintName = SKPrintDialog.PrinterSettings.PrinterName
                SKPrint.PrinterSettings.PrinterName = PrintName
                SKPrint.PrinterSettings.Copies = 1
                ' Currow is reset to 0 before Print starts the job; this path then skips the text
                ' file.
                Currow = 0
                SKPrint.Print()
                GoTo PrintEnd
            Else
                Printcounter = False
            End If

            ' File number 1 is reused for the batch file later, so it has to be closed before
            ' then.
            FileOpen(1, SKCurDir & "\Address.Txt", OpenMode.Output)
            Pagerow = 0
            For Rollno = 0 To LstSticker.Items.Count - 1
                ' After TxtNoLinesPrintPerPageH rows, blank lines fill the rest of the page. The
                ' page then holds TxtNoLinesPerPageH lines: printing 60 of 66 writes 6 blank lines.
                If Pagerow >= Val(TxtNoLinesPrintPerPageH.Text) Then
                    For No = Pagerow To Val(TxtNoLinesPerPageH.Text) - 1
                        PrintLine(1, "")
                    Next
                    Pagerow = 0
                End If
                ' Each line is Chr(18), then the left label padded or cut to TxtNoLettersPerLblV
                ' characters, then a gap of TxtNoSpacePerLblV spaces, then the right label.
                PrintLine(1, Chr(18) & LSet(Trim(LstSticker.Items(Rollno).SubItems.Item(1).Text), Val(TxtNoLettersPerLblV.Text)) & Space(Val(TxtNoSpacePerLblV.Text)) & LSet(Trim(LstSticker.Items(Rollno).SubItems.Item(2).Text), Val(TxtNoLettersPerLblV.Text)))
                Pagerow = Pagerow + 1
            Next
        End With
        FileClose(1)
        ''***************************************Bat Store
        If MsgBox("File Store in " & SKCurDir & "\Address.Txt" & "   Are You Print", vbYesNo) = MsgBoxResult.Yes Then
            ' Dir returns an empty string when the file is absent, so the batch file is written
            ' only once and an existing one is run as it stands.
            If Dir((SKCurDir & "\SKAddress.Bat"), FileAttribute.Normal) = "" Then
                FileOpen(1, SKCurDir & "\SKAddress.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' The batch copies Address.txt to the Prn device with type.
                PrintLine(1, "type """ & SKCurDir & "\Address.txt" & """>Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' Shell runs the batch minimized and returns without waiting for it to finish.
            Shell("""" & SKCurDir & "\SKAddress.Bat""", AppWinStyle.MinimizedFocus, False)
        End If
PrintEnd:
    End Sub

    Private Sub LstSticker_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSticker.KeyDown
        ' Escape hides the sticker list.
        If e.KeyCode = Keys.Escape Then LstSticker.Visible = False

    End Sub
End Class
