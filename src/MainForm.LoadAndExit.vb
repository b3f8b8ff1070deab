' Runs the main window's startup, status display and shutdown. On load it reads a company code, a
' year range and a folder from text files in the current directory. It ends the process for codes
' it does not accept, sets the licence end date and reads the branch name for the window title.
' VISIBLES and Timer1_Tick compare the database server's date with that end date and end the
' process once it has passed, and they show a tray notice when unhandled messages are pending. The
' form cancels ordinary closing, so the program ends through its End statements, as in the logout
' path of MnuExit_Click.
Imports System.Data.SqlClient

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Report menu handlers like this one store their own number in the shared field rep and hide
    ''' Picture1. Handlers further down repeat the pattern with other numbers, and some, such as
    ''' category_Click, only hide the picture.
    ''' </summary>
    Public Sub birth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        rep = 13
        Picture1.Visible = False
    End Sub
    Public Sub category_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Picture1.Visible = False
    End Sub
    Public Sub categorywise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        rep = 12
        Picture1.Visible = False
    End Sub
    Public Sub cell_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        rep = 11
        Picture1.Visible = False
    End Sub
    Public Sub city_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Picture1.Visible = False
    End Sub
    Public Sub citywise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        rep = 9
        Picture1.Visible = False
    End Sub
    ''' <summary>
    ''' Undoes customer_Click by closing the account master form and showing Picture1 again.
    ''' </summary>
    Public Sub clear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        FrmAcMaster.Close()
        Picture1.Visible = True
    End Sub
    Public Sub cof_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        rep = 3
        Picture1.Visible = False
    End Sub
    Public Sub customer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Picture1.Visible = False
        FrmAcMaster.Show()
    End Sub
    Public Sub door_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        rep = 4
        Picture1.Visible = False
    End Sub
    ''' <summary>
    ''' Me.Close alone does not end anything here, because mainform_FormClosing cancels every close
    ''' request.
    ''' </summary>
    Private Sub exit_Click()
        Me.Close()
    End Sub
    Private Sub extra_Click()
        Picture1.Visible = False
        rep = 17
    End Sub
    Private Sub intoducer_Click()
        Picture1.Visible = False
        rep = 10
    End Sub
    Public Sub gre_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        MsgBox("First Delete table cusprin")
        MsgBox("First Delete table cusprin After Merge sksunbal Customer and renvara customer to cusprin table")
        MsgBox("First Delete table cusprin After Merge sksunbal Customer and renvara customer to cusprin table")
        Picture1.Visible = False
    End Sub

    Private Sub mainform_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Dim fnt As Font = New Font("Arial", 14)
        ' The balloon shows again on each activation, but only after VISIBLES has found pending
        ' messages and made the icon visible.
        If LANVALIOMessages.Visible Then
            LANVALIOMessages.ShowBalloonTip(60000)
        Else
        End If
        ' Puts keyboard focus on the view grid that ViewSet fills.
        DataProduct.Focus()
    End Sub

    Private Sub mainform_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        conset.SKCurDir = CurDir()
        ' The loop reads the whole file but keeps only its first line. Mid(...,13) drops the first
        ' 12 characters, so a trimmed line of 12 label characters followed by KPAYR yields KPAYR.
        FileOpen(1, conset.SKCurDir + "\jewellers.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Dim str As Object, i As Object = 0
        While Not EOF(1)
            i = i + 1
            str = LineInput(1)
            If i = 1 Then conset.compcode = Mid(Trim(str), 13)
        End While
        FileClose(1)
        ' The company code decides startup: codes in the first group end the process at once, and
        ' each code recognised below sets DtpToDate, the licence end date later compared with the
        ' server date. Any other code, a blank one included, shows a message and ends.
        If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "SKAIJ" Or UCase(Trim(conset.compcode)) = "ANSMT" Or UCase(Trim(conset.compcode)) = "HOANN" Or UCase(Trim(conset.compcode)) = "KOVIL" Then
            End
        ElseIf UCase(Trim(conset.compcode)) = "ANNA0" Then
            DtpToDate.Value = "31/Mar/2024"
        ElseIf UCase(Trim(conset.compcode)) = "LANVALIO09" Then
            DtpToDate.Value = "31/Mar/2025"
        ElseIf UCase(Trim(conset.compcode)) = "LANVALIO99" Then
            DtpToDate.Value = "31/Mar/2025"
        ElseIf UCase(Trim(conset.compcode)) = "LANVALIO34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Then
            DtpToDate.Value = "31/Mar/2025"
        ElseIf UCase(Trim(conset.compcode)) = "SRRA2" Then
            DtpToDate.Value = "31/Mar/2025"
        ElseIf UCase(Trim(conset.compcode)) = "KPAYR" Then
            DtpToDate.Value = "31/Mar/2025"
        ElseIf UCase(Trim(conset.compcode)) = "LANVALIO74" Then
            DtpToDate.Value = "31/Mar/2025"
        ElseIf UCase(Trim(conset.compcode)) = "LANVALIO76" Then
            DtpToDate.Value = "31/Mar/2022"
        Else
            MsgBox("License Agreement Not Set")
            End
        End If

        conset.TimeCaption = "25/Apr/2024     12:34:13 PM"
        ' This length test has to come before the Mid call below, because with fewer than four
        ' characters the start position would be zero or negative, which Mid rejects.
        If Len(Trim(Environ("SKID"))) < 4 Then
            MsgBox("Please Update SKID", MsgBoxStyle.Information, "S.SolsaTro")
            End
        End If

        ' Keeps the last four characters of the trimmed variable: for ABCD1234 the length is 8 and
        ' Mid starts at 5, giving 1234.
        conset.Node_Id = Mid(Trim(Environ("SKID")), Len(Trim(Environ("SKID"))) - 3)
        If Len(Trim(conset.Node_Id)) < 4 Then
            MsgBox("Please Update SKID", MsgBoxStyle.Information, "S.SolsaTro")
            End
        End If

        Me.Text = "LantaLor Accounts                                       " & conset.TRANDB & "  Release   " & conset.TimeCaption & "   [" & conset.DefaultBranchName & "]"
        ' The second title replaces the first at once, and both are built again after the branch
        ' lookup, since DefaultBranchName may still be empty at this point.
        Me.Text = " LANVALIO SOFTWARE SERVICES 90000 00001, 90000 00002 (" & conset.TRANDB & " - " & conset.server & ")    Release   " & conset.TimeCaption & "   " & conset.UserName & " - " & Val(lblUserCode.Text) & "   [" & conset.DefaultBranchName & "]"

        ' The year file's first three lines supply the from year, the to year and dirr, each with
        ' the same 12-character prefix removed. A missing line leaves the matching conset value as
        ' it was.
        FileOpen(1, conset.SKCurDir & "\YEAR.TXT", OpenMode.Input)
        Dim str1 As Object, i1 As Object = 0, YearFr As String = Nothing, YearTo As String = Nothing
        While Not EOF(1)
            i1 = i1 + 1
            str1 = LineInput(1)
            If i1 = 1 Then
                YearFr = Mid(Trim(str1), 13)
            End If
            If i1 = 2 Then YearTo = Mid(Trim(str1), 13)
            If i1 = 3 Then conset.dirr = Mid(Trim(str1), 13)
        End While
        FileClose(1)
        If YearFr IsNot Nothing Then conset.FrDate = YearFr
        If YearTo IsNot Nothing Then conset.ToDate = YearTo
        resChanger.changeRes(800, 600)
        conset.consett(True)
        resChanger.MenuVisible(Val(conset.UserCode))
        Picture1.Visible = False
        frmRENVARA.Show()

        Dim rdr As SqlDataReader

        ' Quotes in the company code are doubled so it fits inside the SQL literal. Only the first
        ' matching Branch row is read, and with no match the branch name keeps its earlier value.
        rdr = conset.SKDATA("Select * from Branch where compcode='" & Replace(UCase(Trim(conset.compcode)), "'", "''") & "'", MainCon)
        If rdr.Read Then
            conset.DefaultBranchName = rdr!Branch & ""
        End If


        ' Built again now that the branch name is known. The second assignment again replaces the
        ' first and takes the user name from lblUserName, which Timer1_Tick fills.
        Me.Text = "LantaLor Accounts [" & UCase(Trim(conset.TRANDB)) & "]                                            Release   " & conset.TimeCaption & "   [" & conset.DefaultBranchName & "]"
        Me.Text = " LANVALIO SOFTWARE SERVICES 90000 00001, 90000 00002 (" & conset.TRANDB & " - " & conset.server & ")    Release   " & conset.TimeCaption & "   " & lblUserName.Text & " - " & Val(lblUserCode.Text) & "   [" & conset.DefaultBranchName & "]"
        resChanger.changeRes(800, 600)
    End Sub
    Private Sub mainform_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel is set to True on every close request, whatever the CloseReason, so the form
        ' stays open and only the End statements elsewhere end the program.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim CloseReason As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Cancel = True
        eventArgs.Cancel = Cancel
    End Sub
    Public Sub phonenowise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        rep = 10
        Picture1.Visible = False
    End Sub
    ''' <summary>
    ''' End stops the process at once, without the logout record and lock release that MnuExit_Click
    ''' writes.
    ''' </summary>
    Public Sub quit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        End
    End Sub
    Private Sub print_Click()
        Shell("C:\BAL.BAT")
    End Sub

    Public Sub remnarks_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Picture1.Visible = False
    End Sub

    Public Sub sof_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        rep = 2
        Picture1.Visible = False
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' On each tick the labels are refreshed and laid out left to right by adding widths.
        ' lbllicense is placed past both the user name label and the date label, and then the
        ' licence is checked again.
        lblUserCode.Text = Val(conset.UserCode)
        lblUserName.Text = conset.UserName
        lblUserName.Text = conset.UserName
        lblUserName.Refresh()
        lblDateTime.Left = lblUserName.Width + lblUserName.Left + 50
        lblDateTime.Text = Format(Now.Date, "dd/MMM/yyyy") & "     " & DateTime.Now.ToLongTimeString
        lbllicense.Top = lblDateTime.Top
        lbllicense.Left = lblDateTime.Width + lblUserName.Width + lblUserName.Left + 150
        DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        ' Counts days from the server date to the licence end date. A server date 10 days before
        ' the end date gives 10. Once the server date is later the count turns negative, and the
        ' check below ends the process after the label has shown it.
        conset.LicenseValidDays = DateDiff(DateInterval.Day, DtpFrDate.Value, DtpToDate.Value)
        lbllicense.Text = "Renewal   " & conset.LicenseValidDays & "   Days Left"
        lbllicense.Refresh()
        lblUserCode.Refresh()
        lblDateTime.Refresh()
        If DtpFrDate.Value > DtpToDate.Value Then
            MsgBox("License Expired")
            End
        End If
        ' While messages are pending, the balloon is requested again on every tick.
        If LANVALIOMessages.Visible Then
            LANVALIOMessages.ShowBalloonTip(50000000)
        Else
        End If
    End Sub

    Public Sub wedding_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        rep = 14
        Picture1.Visible = False
    End Sub
    Private Sub BloodGroupToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Picture1.Visible = False
    End Sub

    Private Sub ReligionToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Picture1.Visible = False
    End Sub

    Private Sub OccupationToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Picture1.Visible = False
    End Sub

    Private Sub MemberToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Picture1.Visible = False
    End Sub

    Sub ViewSet()
        ' Nothing is loaded until a main connection string has been set.
        If Trim(conset.MainStr) = "" Then Exit Sub
        Me.WindowState = FormWindowState.Maximized
        Dim con As New SqlConnection
        con.ConnectionString = conset.MainStr
        con.Open()
        ' Lists only the views stored for this node, sorted by display name. The node id is both a
        ' query parameter and part of the DataSet table name, so the Tables lookup below must
        ' build the same name.
        Dim sda As New SqlDataAdapter("Select distinct ViewName1 Name,ViewName,ViewCode From ViewMaster where Node_Id=@Node_Id order by ViewName1", con)
        sda.SelectCommand.Parameters.AddWithValue("@Node_Id", Trim(conset.Node_Id))
        Dim dsdep As New DataSet
        sda.Fill(dsdep, "SKViewMaster" & conset.Node_Id)
        con.Close()
        con.Dispose()
        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF80)
            .ForeColor = System.Drawing.Color.Blue
            .Font = New Font(.Font.FontFamily, 10.0!, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10.0!, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            .BackColor = Color.Bisque
        End With
        With DataProduct
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = dsdep.Tables("SKViewMaster" & conset.Node_Id)
            .Refresh()
            .Top = 150
            .Height = 550
            .Columns(0).Width = 325
            .Columns(1).Width = 0
            .Columns(2).Width = 0
            ' Scrolls so the last view in name order is in sight when the grid takes focus.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Focus()
        End With
    End Sub
    Public Sub VISIBLES()
        ' The date comes from the database server, not the local clock, so the licence check uses
        ' the server's date. If the read fails, a message is shown and the earlier ServerDate is
        ' still used below.
        Dim rdr As SqlDataReader = conset.SKDATA("select getdate() CurDate from Code with (nolock)", MainCon)
        If rdr.Read = False Then
            MsgBox("Connection Faliure")
        Else
            If rdr!CurDate IsNot DBNull.Value Then conset.ServerDate = Format(rdr!CurDate, "dd/MMM/yyyy")
        End If
        DtpServerDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")

        conset.LicenseValidDays = DateDiff(DateInterval.Day, DtpFrDate.Value, DtpToDate.Value)

        If DtpFrDate.Value > DtpToDate.Value Then
            MsgBox("License Expired")
            End
        End If

        Dim CntSRRmsg As Long = 0
        LANVALIOMessages.Visible = False
        ' The table's existence is checked first. A database without LANVALIOMessage skips the
        ' count and the tray menu.
        rdr = conset.SKDATA("select * from sysobjects where name='LANVALIOMessage' and xtype='U'", BackCon)
        If rdr.Read Then
            ' Counts this node's messages whose Adjt is not Y, with null treated as not Y. The
            ' tray icon is shown only when at least one is pending.
            rdr = conset.SKDATA("select count(*) Cnt from LANVALIOMessage with (nolock) where Node_ID='" & Replace(Trim(conset.Node_Id), "'", "''") & "' and isnull(Adjt,'')<>'Y'", BackCon)
            If rdr.Read Then
                CntSRRmsg = Val(rdr!Cnt & "")
            End If
            If CntSRRmsg > 0 Then
                LANVALIOMessages.Visible = True
                LANVALIOMessages.BalloonTipText = "LANVALIO SOFTWARE [ " & Val(CntSRRmsg) & " ] MESSAGE PENDING"
                LANVALIOMessages.Text = "LANVALIO SOFTWARE MESSAGE [ " & Val(CntSRRmsg) & " ]"
                LANVALIOMessages.ShowBalloonTip(50000000)
            End If

            ' The Show menu is attached whenever the table exists, even with nothing pending,
            ' though the icon stays hidden in that case.
            Dim cm2 As New ContextMenu
            Dim mif As New MenuItem("Show", AddressOf SKNotificationShow_Click)
            cm2.MenuItems.Add(mif)
            LANVALIOMessages.ContextMenu = cm2
        End If

        WindowState = FormWindowState.Maximized

        ' Every open form whose Tag is not mainform is minimised, leaving the main window in view.
        For Each frm As Form In Application.OpenForms
            If Trim("" & frm.Tag) <> "mainform" Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next

    End Sub
    Private Sub MnuExit_Click(sender As Object, e As EventArgs) Handles MnuExit.Click
        ' Logout takes two steps on MainCon. First it writes a log row marked O with the server
        ' date, local date and local time, then it clears Lok for this operator. If either step
        ' fails, the user is asked to retry and the program keeps running.
        If SKCREATE("Insert into OperatorLog (OperName,Oper_Code,ServerDate,UpDated,UpTime,Node_ID,INOUT,Remarks) values ('" & Replace(Trim(lblUserName.Text), "'", "''") & "'," & Val(lblUserCode.Text) & ",'" & Format(conset.ServerDate, "dd/MMM/yyyy") & "','" & Now.ToString("dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & Replace(Trim(conset.Node_Id), "'", "''") & "','O','LOGOUT')", MainCon) = True Then
            If SKCREATE("Update Operator set Lok='' where Oper_Code=" & Val(lblUserCode.Text), MainCon) = False Then MsgBox("LogOut Failure Kindly Retry") : Exit Sub
        Else
            MsgBox("LogOut Failure Kindly Retry")
            Exit Sub
        End If

        ' Opening operator.txt for output and closing it straight away leaves the file empty.
        FileOpen(1, conset.SKCurDir & "\operator.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        FileClose(1)
        conset.strwidth = 0
        conset.strheight = 0
        If Trim(conset.DispSet) <> "" Then
            ' DispSet holds a width and a height split at the asterisk, so 1024*768 gives width
            ' 1024 and height 768. The resolution changes only when both values are non-zero.
            conset.strwidth = Val(Mid(Trim(conset.DispSet), 1, InStr(Trim(conset.DispSet), "*") - 1))
            conset.strheight = Val(Mid(Trim(conset.DispSet), InStr(Trim(conset.DispSet), "*") + 1))
        End If
        If Val(conset.strwidth) <> 0 And Val(conset.strheight) <> 0 Then
            resChanger.changeRes(conset.strwidth, conset.strheight)
        End If
        End
    End Sub
End Class
