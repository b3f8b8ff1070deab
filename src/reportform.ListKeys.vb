' Handles key presses on the LstAll list view and runs one action per key: checking or clearing
' rows (A, R, Space), exporting to an Excel file and opening it (F4), showing the row count (F2),
' and printing addresses through Msf or to a text file sent to the printer (Ctrl+P). It also shows
' the sticker panel (S), calls GreetingsPrint or DatePrint (G, I), and queues SMS rows in a
' database table (C). A row's checked state is what printing and SMS act on, and its back colour
' is kept in step: yellow when checked, white when not. Customer code comes from subitem 12 and
' mobile number from subitem 9.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class reportform
    Inherits System.Windows.Forms.Form

    Private Sub LstAll_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAll.KeyDown
        Dim Cnt As Integer
        Dim app As Object
        ' A checks every row and paints it yellow; with an empty list the loop body never runs.
        If e.KeyCode = System.Windows.Forms.Keys.A Then
            For Cnt = 0 To LstAll.Items.Count - 1
                LstAll.Items.Item(Cnt).Checked = True
                LstAll.Items.Item(Cnt).BackColor = System.Drawing.Color.Yellow
            Next
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F4 Then
            Dim FSave As New SaveFileDialog
            Dim PreviousFile As String     ''excel
            PreviousFile = ""
            ' The filter only offers .xls names; cancelling the dialog leaves PreviousFile empty.
            FSave.Filter = "(*.xls)|*.xls"
            If FSave.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                PreviousFile = FSave.FileName
            End If
            FSave.Dispose()
            ' Both a cancelled dialog and a blank name end here, before anything is saved.
            If VB.Trim(PreviousFile) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' SaveExcel runs before Excel automation is tried, so it happens even when the Excel
            ' check below fails.
            Msf.SaveExcel(PreviousFile, "ADDRESSREPORT")
            Try
                ' Late binding through CreateObject returns an Object, and the member calls on app
                ' below rely on Option Strict Off.
                app = CreateObject("Excel.Application")
            Catch ex As Exception
                app = Nothing
            End Try
            If app Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Excel is left open and visible for the user; nothing here closes or releases it.
            app.Workbooks.Open(PreviousFile)
            app.Visible = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' F2 counts all rows, checked or not.
            MsgBox("No Of Records [ " & LstAll.Items.Count & " ]")
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Space Then
            ' Only the first selected item is toggled. With none selected, Space does nothing.
            If LstAll.SelectedItems.Count = 0 Then e.Handled = True : Exit Sub
            ' Only the first selected item is read, even if several are selected.
            Cnt = LstAll.SelectedItems(0).Index
            If LstAll.Items.Item(Cnt).Checked = False Then
                LstAll.Items.Item(Cnt).Checked = True
                LstAll.Items.Item(Cnt).BackColor = System.Drawing.Color.Yellow
            Else
                LstAll.Items.Item(Cnt).Checked = False
                LstAll.Items.Item(Cnt).BackColor = System.Drawing.Color.White
            End If
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.R Then
            ' R is the inverse of A: every row is unchecked and set back to white.
            For Cnt = 0 To LstAll.Items.Count - 1
                LstAll.Items.Item(Cnt).Checked = False
                LstAll.Items.Item(Cnt).BackColor = System.Drawing.Color.White
            Next
        ElseIf e.KeyCode = System.Windows.Forms.Keys.P And e.Modifiers = System.Windows.Forms.Keys.Control Then
            ' The plain And evaluates both tests, and Modifiers must equal Control exactly, so
            ' Ctrl+Shift+P does not match.
            Dim a As Integer
            Greetings = False
            Dim FTitle As String
            Dim Select_Str As String
            FTitle = ""
            FTitle = "ADDRESS REPORT"
            If MsgBox("Do You Want Lazer Print", vbQuestion + vbYesNo, "T.Brennan") = vbYes Then
                ' Yes prints portrait through PrintGrid; margins on PageSettings are in hundredths
                ' of an inch, so Left 50 is half an inch.
                Msf.PrintParameters.PrintDocument.DefaultPageSettings.Landscape = False
                Msf.PrintParameters.PrintDocument.DefaultPageSettings.Margins.Left = 50
                Msf.PrintParameters.PrintDocument.DefaultPageSettings.Margins.Top = 100
                Msf.PrintParameters.PrintDocument.DefaultPageSettings.Margins.Bottom = 100
                Msf.PrintParameters.PrintDocument.DefaultPageSettings.Margins.Right = 10
                Msf.PrintGrid("ADDRESSREPORT", , FTitle)
            Else
                ' File number 1 is closed after the loop before it is reused for the batch file, so
                ' that order must hold.
                FileOpen(1, SKCurDir & "\Address.Txt", OpenMode.Output, )
                PrintLine(1, ChrW(14) & "Address Print " & ChrW(15))
                ' Rows fall into the empty Then branch when unchecked, so only checked rows are
                ' looked up and printed.
                For a = 0 To LstAll.Items.Count - 1
                    If LstAll.Items.Item(a).Checked = False Then
                    Else
                        ' Val turns non-numeric text into 0, so a bad code queries cuscode=0
                        ' rather than failing.
                        Select_Str = "select *  from customer where cuscode=" & Val(LstAll.Items.Item(a).SubItems(12).Text)
                        MainForm.StrSql = New SqlCommand(Select_Str, MainCon)
                        ' State is Closed (0) or nonzero, so an already open connection is closed
                        ' first and Open below does not throw.
                        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                        MainForm.StrSql.Connection.Open()
                        MainForm.StrSql.ExecuteNonQuery()
                        MainForm.RSS = MainForm.StrSql.ExecuteReader
                        r = 0
                        While MainForm.RSS.Read()
                            ' A null customer code prints no code line, but the rest of the record
                            ' still prints.
                            If MainForm.RSS.Item("cuscode") Is DBNull.Value Then
                            Else
                                PrintLine(1, MainForm.RSS.Item("CusCode"))
                            End If
                            ' Appending "" turns DBNull into "", so blank fields print no line and
                            ' each customer block has no gaps before the blank separator line.
                            If VB.Trim(IIf(MainForm.RSS.Item("CusName") & "" = "", "", MainForm.RSS.Item("CusName"))) = "" Then Else PrintLine(1, IIf(MainForm.RSS.Item("CusName") & "" = "", "", MainForm.RSS.Item("CusName")))
                            ' Example: sof holding X prints "S/o.X"; null or blank prints nothing,
                            ' so the block has no empty line.
                            If VB.Trim(IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))) = "" Then Else PrintLine(1, IIf(MainForm.RSS.Item("sof") & "" = "", "", "S/o." & MainForm.RSS.Item("sof")))
                            If VB.Trim(IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))) = "" Then Else PrintLine(1, IIf(MainForm.RSS.Item("cof") & "" = "", "", "C/o." & MainForm.RSS.Item("cof")))
                            ' DoorNo and Add1 share one line: "12" and "Main Rd" give "12, Main
                            ' Rd"; blank DoorNo gives "Main Rd"; blank Add1 gives "12, ", which
                            ' trims to "12," and still prints.
                            If VB.Trim(IIf(MainForm.RSS.Item("DoorNo") & "" = "", "", MainForm.RSS.Item("DoorNo") & ", ") & IIf(MainForm.RSS.Item("Add1") & "" = "", "", MainForm.RSS.Item("Add1"))) = "" Then
                            Else
                                PrintLine(1, IIf(MainForm.RSS.Item("DoorNo") & "" = "", "", MainForm.RSS.Item("DoorNo") & ", ") & IIf(MainForm.RSS.Item("Add1") & "" = "", "", MainForm.RSS.Item("Add1")))
                            End If
                            If VB.Trim(IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))) = "" Then Else PrintLine(1, IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2")))
                            If VB.Trim(IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))) = "" Then Else PrintLine(1, IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3")))
                            If VB.Trim(IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))) = "" Then Else PrintLine(1, IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area")))
                            If VB.Trim(IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city"))) = "" Then Else PrintLine(1, IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")))
                            ' Cell and phone are joined with three spaces on one line, the same
                            ' way as door number and first address line.
                            If VB.Trim(IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell") & "   ") & IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))) = "" Then Else PrintLine(1, IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell") & "   ") & IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone")))
                            If VB.Trim(IIf(MainForm.RSS.Item("email") & "" = "", "", MainForm.RSS.Item("email"))) = "" Then Else PrintLine(1, IIf(MainForm.RSS.Item("email") & "" = "", "", MainForm.RSS.Item("email")))
                            ' A blank line follows every customer record as the separator.
                            PrintLine(1, "")
                        End While
                    End If
                Next

                FileClose(1)
                ' Answering No leaves Address.Txt on disk without printing it.
                If MsgBox("File Store in " & SKCurDir & "\Address.Txt   Are You Print", vbYesNo) = vbYes Then
                    ' Dir returns "" only when the file is missing, so the batch is written once
                    ' and an existing one is reused unchanged.
                    If Dir(SKCurDir & "\SKAddress.Bat") = "" Then
                        FileOpen(1, SKCurDir & "\SKAddress.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                        ' The batch types the text file to the Prn device and then exits its
                        ' console.
                        PrintLine(1, "type """ & SKCurDir & "\Address.txt"">Prn")
                        PrintLine(1, "Exit")
                        FileClose(1)
                    End If
                    ' The batch runs minimized with focus.
                    Shell("""" & SKCurDir & "\SKAddress.Bat""", AppWinStyle.MinimizedFocus)
                End If
            End If
        ElseIf e.KeyCode = System.Windows.Forms.Keys.S Then
            Greetings = False
            With PanelStickerPrint
                .Visible = True
                ' The panel is shown at fixed pixel coordinates on the form.
                .Top = 468
                .Left = 217
            End With

        ElseIf e.KeyCode = System.Windows.Forms.Keys.G Then
            ' Greetings is cleared after GreetingsPrint returns.
            GreetingsPrint()
            Greetings = False
        ElseIf e.KeyCode = System.Windows.Forms.Keys.I Then
            DatePrint()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.C Then
            ' DefaultButton2 makes No the default, so pressing Enter does not start sending.
            If MsgBox("Are You Send SMS", vbQuestion + MsgBoxStyle.DefaultButton2 + vbYesNo, "T.Brennan") = vbYes Then
                Dim S_Messg As String
                S_Messg = ""
                ' InputBox returns "" on Cancel, so cancelling lands in the Invalid Message
                ' branch.
                S_Messg = InputBox("Enter the Message")
                If VB.Trim(S_Messg) = "" Then
                    MsgBox("Invalid Message")
                    Exit Sub
                End If

                ' The length shown is the trimmed length, which matches the text stored below.
                If MsgBox(S_Messg & vbCrLf & "Your Message Check and Click Send [Yes]" & " " & vbCrLf & " Message Length " & Len(Trim(S_Messg)), vbQuestion + vbYesNo, "T.Brennan") = vbNo Then
                    MsgBox("No SMS Send")
                    Exit Sub
                End If
                Dim StrSqls As String
                Dim SmsCmd As SqlCommand
                Dim SmsParams As List(Of SqlParameter)
                Dim TotCnt As Double
                Dim A As Integer
                Dim LPB As ListView
                Dim Increase As Double
                StrSqls = ""
                LPB = LstAll
                TotCnt = 0
                PanelPrgBar.Visible = True
                PanelPrgBar.Refresh()
                imgfish.Visible = True
                ' The progress image starts just off the left edge and moves right as rows are
                ' processed.
                imgfish.Left = -54
                imgfish.Refresh()
                ' Increase spreads 480 pixels over all rows: with 4 rows each step is 120 and the
                ' image ends at 480. With no rows the division gives infinity, but the loop below
                ' never runs.
                Increase = 480 / LPB.Items.Count
                Dim STR_COLUMN, STR_VALUE As String
                Dim STR_Date_C As String
                Dim STR_Time_C As String
                Dim STR_Send_C As String

                Dim STR_PortNo_C As String
                Dim STR_SMSDB, STR_SMSTable As String
                Dim STR_PhoneField As String
                Dim STR_VenCode As String
                Dim STR_Column_PID As String
                ' MAINDB is used as the database part of a three-part table name in the insert.
                STR_SMSDB = MAINDB
                STR_SMSTable = "SMSTABLE"
                STR_PhoneField = "MOBILE"


                ' All flags are "Y", so every optional column is included; setting one to "N"
                ' drops that column and its value together.
                STR_Date_C = "Y"
                STR_Time_C = "Y"
                STR_Send_C = "Y"
                STR_PortNo_C = "Y"
                STR_Column_PID = "MESSAGE"
                STR_VenCode = "Y"
                Dim cnt_Num As Integer
                cnt_Num = 0

                For A = 0 To LPB.Items.Count - 1
                    imgfish.Refresh()
                    If LstAll.Items.Item(A).Checked = False Then
                    Else


                        ' A row is queued only when the trimmed mobile has 10 or 11 characters and
                        ' the customer code is nonzero; other checked rows are skipped silently
                        ' and not counted.
                        If Len(Trim(LPB.Items(A).SubItems(9).Text)) >= 10 And Len(Trim(LPB.Items(A).SubItems(9).Text)) < 12 And Val(LPB.Items(A).SubItems(12).Text) <> 0 Then
                            cnt_Num = cnt_Num + 1
                            SmsParams = New List(Of SqlParameter)
                            STR_COLUMN = STR_Column_PID
                            STR_VALUE = "@Msg"
                            SmsParams.Add(New SqlParameter("@Msg", Trim(S_Messg)))
                            If UCase(Trim(STR_Date_C)) <> "N" Then
                                STR_COLUMN = STR_COLUMN & ",INSERTDATE"
                                STR_VALUE = STR_VALUE & ",@InsDate"
                                ' The date is stored as text in day/month-name/year form.
                                SmsParams.Add(New SqlParameter("@InsDate", Now.ToString("dd/MMM/yyyy")))
                            End If
                            If UCase(Trim(STR_Time_C)) <> "N" Then
                                STR_COLUMN = STR_COLUMN & ",INSERTTIME"
                                STR_VALUE = STR_VALUE & ",@InsTime"
                                ' Time parts are not zero-padded: 9:05:07 becomes "9:5:7".
                                SmsParams.Add(New SqlParameter("@InsTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second))
                            End If
                            If UCase(Trim(STR_Send_C)) <> "N" Then
                                STR_COLUMN = STR_COLUMN & ",SEND"
                                ' SEND gets the literal 'N' inline rather than a parameter.
                                STR_VALUE = STR_VALUE & ",'" & "N" & "'"
                            End If
                            If UCase(Trim(STR_PortNo_C)) <> "N" Then
                                STR_COLUMN = STR_COLUMN & ",PORTNO"
                                STR_VALUE = STR_VALUE & ",@PortNo"
                                SmsParams.Add(New SqlParameter("@PortNo", Trim(TxtPortNo.Text)))
                            End If
                            ' Node_Id is added unconditionally, outside the flag checks.
                            STR_COLUMN = STR_COLUMN & ",Node_Id"
                            STR_VALUE = STR_VALUE & ",@NodeId"
                            SmsParams.Add(New SqlParameter("@NodeId", Trim(TxtNodeNo.Text)))
                            If UCase(Trim(STR_VenCode)) <> "N" Then
                                STR_COLUMN = STR_COLUMN & ",CUSCODE"
                            End If
                            STR_COLUMN = STR_COLUMN & "," & STR_PhoneField
                            ' CUSCODE is added to the column list above and @CusCode to the value
                            ' list here under the same flag, so both must stay in the same
                            ' position and under the same condition or the insert's column and
                            ' value counts stop matching.
                            If UCase(Trim(STR_VenCode)) <> "N" Then
                                STR_VALUE = STR_VALUE & ",@CusCode"
                                SmsParams.Add(New SqlParameter("@CusCode", Val(LPB.Items(A).SubItems(12).Text)))
                            End If
                            STR_VALUE = STR_VALUE & ",@Mobile"
                            SmsParams.Add(New SqlParameter("@Mobile", Trim(LPB.Items(A).SubItems(9).Text)))
                            ' With all flags "Y" this gives insert into
                            ' MAINDB.Dbo.SMSTABLE(MESSAGE,INSERTDATE,INSERTTIME,SEND,PORTNO,Node_Id,CUSCODE,MOBILE)
                            ' values(@Msg,@InsDate,@InsTime,'N',@PortNo,@NodeId,@CusCode,@Mobile).
                            StrSqls = "insert into " & STR_SMSDB & ".Dbo." & STR_SMSTable & "(" & STR_COLUMN & ") values(" & STR_VALUE & ")"
                            ' A new command and parameter list are built per row because a
                            ' SqlParameter can belong to only one command's collection.
                            SmsCmd = New SqlClient.SqlCommand(StrSqls, MainCon)
                            SmsCmd.Parameters.AddRange(SmsParams.ToArray())
                            If SmsCmd.Connection.State Then SmsCmd.Connection.Close()
                            SmsCmd.Connection.Open()
                            SmsCmd.ExecuteNonQuery()
                        End If
                    End If

                    ' The progress image advances for every row, checked or not, so it reaches its
                    ' end even if few rows qualify.
                    TotCnt = TotCnt + Increase
                    imgfish.Left = TotCnt
                Next
                PanelPrgBar.Visible = False
                imgfish.Visible = False
                ' cnt_Num counts only inserted rows; this code only queues the messages in the
                ' table.
                MsgBox("[" & cnt_Num & "] " & "SMS SEND Kindly Start SMS in File Menu")
            End If

        End If
    End Sub
End Class
