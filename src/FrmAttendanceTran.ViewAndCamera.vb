' Lists staff attendance punches for a date range in the grid, and from the grid the user can
' print, export to Excel, soft-delete a row or switch its In/Out flag. It also runs a capture
' window that takes a staff photo. CmdView_Click builds the SQL. When TxtBetweenDates holds a
' count condition, it first fills a per-node work table named SKAttndV plus Node_Id in RepTranDB,
' then joins the grid query to punch counts grouped from that table. The grid key handlers read
' the RNo and InOut columns that the view query brings in through *, so View must run first. The
' camera handlers share hCap, and every photo lands in SKCurDir as Node_Id plus .jpg.
Imports SKWEBCAMARA
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class FrmAttendanceTran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button images are updated first, then the data is queried in one or two stages depending on
    ''' whether a punch-count condition is entered.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click

        ' Only View gets the focus image here; CmdAdd and cmdPwdClear are left as they are.
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 1)

        Dim Scon As New SqlClient.SqlConnection
        Dim Sdr As SqlClient.SqlDataAdapter
        Dim Sds As DataSet
        Dim Str As String


        Scon.ConnectionString = MainStr
        Scon.Open()

        ' The work table uses the same date, department and staff filters as the grid query, so
        ' the per-day counts cover exactly the rows that can be shown.
        If Trim(TxtBetweenDates.Text) <> "" Then
            ' The table name carries Node_Id, so each node works on its own copy; this call runs
            ' against RepTranCon before the SELECT ... INTO below creates the table.
            SKCLEAR("SKAttndV" & Trim(Node_Id), RepTranCon)
            ' ADateSF keeps the raw ADate so the later join can match by day. CONVERT style 100
            ' yields text such as "Jan  5 2024  9:05AM", so Right 7 gives " 9:05AM" and LTrim
            ' gives "9:05AM". Details prefixes manual rows with "M" padded to four characters, and
            ' automatic rows with four blanks.
            Str = "Select ADate ADateSF,(Select top 1 Department from Department where Departmentcode=O.DepartmentCode and isnull(active,'')<>'N') Department, " & _
                                 "O.OperName,(Select Designation from Designation where Designationcode=S.DesignationCode and isnull(active,'')<>'N') Designation,convert(varchar,ADate,103) Atn_Date," & _
                                 "LTrim(Right(CONVERT(VARCHAR(20), ATime, 100),7)) Atn_Time,(Select ShiftName from Shifts where ShiftCode=S.Shifts) ShiftName,InOut InOu,cast((case when isnull(S.AutoManual,'')='A' then '' else 'M' end) as char(4)) + " & _
                                 " S.Remarks Details,(Select OperName from Operator where Oper_Code=S.Supervisor) Supervisor,S.Oper_Code into " & RepTranDB & ".Dbo.SKAttndV" & Trim(Node_Id) & "" & _
                                 " From StaffAttnd S inner join Operator O on O.Oper_Code=S.Oper_Code where isnull(S.De,'')<>'Y' and Adate" & _
                                 " Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            ' The combo text carries its code after a backtick: "Stores`12" gives 12 through Mid
            ' and Val. Without a backtick, InStr returns 0, Mid starts at 1, and Val of a plain
            ' name is 0, so no filter is added. Department needs a positive code, while staff
            ' accepts any non-zero one.
            If Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1))) > 0 Then Str = Str & " and O.DepartmentCode=" & Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1)))

            If Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) <> 0 Then Str = Str & " and S.Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1)))

            ' A False result means the work table cannot be relied on, and the join further down
            ' would read it, so the view stops here.
            If SKCREATE(Str, MainCon) = False Then
                MsgBox("Create Error. Kindly ReTry")
                Scon.Dispose()
                Exit Sub
            End If
        End If

        ' The computed columns come first, in a fixed order: Department, OperName, Designation,
        ' Atn_Date, Atn_Time, ShiftName, InOu, Details, Supervisor. The grid sizing below
        ' addresses them by index 0 to 8, and the raw columns from * follow from index 9 on.
        Str = "Select (Select top 1 Department from Department where Departmentcode=O.DepartmentCode and isnull(active,'')<>'N') Department, " & _
                                "O.OperName,(Select Designation from Designation where Designationcode=S.DesignationCode and isnull(active,'')<>'N') Designation,convert(varchar,ADate,103) Atn_Date," & _
                                "LTrim(Right(CONVERT(VARCHAR(20), ATime, 100),7)) Atn_Time,(Select ShiftName from Shifts where ShiftCode=S.Shifts) ShiftName,InOut InOu,cast((case when isnull(S.AutoManual,'')='A' then '' else 'M' end) as char(4)) + " & _
                                " S.Remarks Details,(Select OperName from Operator where Oper_Code=S.Supervisor) Supervisor,* From StaffAttnd S "
        Str = Str & " inner join Operator O on O.Oper_Code=S.Oper_Code "
        If Trim(TxtBetweenDates.Text) <> "" Then
            Dim EqualOp As String = Trim(CboEqual.Text)
            ' The Like pattern matches any character other than <, > or =, so only operators built
            ' from those characters pass. For example ">=" passes and ">x" is refused.
            If EqualOp = "" OrElse EqualOp Like "*[!<>=]*" Then
                MsgBox("Invalid Condition", MsgBoxStyle.OkOnly)
                Scon.Dispose()
                Exit Sub
            End If
            ' The work rows are grouped per staff member and per day, so Cnt is the number of
            ' punches that person made on that date.
            Str = Str & " inner join (Select Oper_Code,ADateSF,OperName,count(*) Cnt from " & RepTranDB & ".Dbo.SKAttndV" & Trim(Node_Id) & "" & _
                                 " Group by Oper_Code,ADateSF,OperName "
            ' With CboEqual "<" and TxtBetweenDates "2", only days with a single punch survive.
            ' Non-numeric text gives Val 0. The inner join then keeps only the main rows for those
            ' staff-days.
            Str = Str & " having isnull(Count(*),0) " & EqualOp & Val(TxtBetweenDates.Text) & " ) SF on SF.Oper_Code=S.Oper_Code "
            Str = Str & " and SF.ADateSF=S.ADate "
        End If
        Str = Str & " where isnull(S.De,'')<>'Y' and Adate" & _
                     " Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

        If Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1))) > 0 Then Str = Str & " and O.DepartmentCode=" & Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1)))

        If Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) <> 0 Then Str = Str & " and S.Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1)))

        ' Rows are grouped by department and name, and each person's punches appear in time order.
        Str = Str & " Order By DepartMent,O.OperName,ADate,ATime"
        Sdr = New SqlClient.SqlDataAdapter(Str, Scon)
        Sds = New DataSet
        ' The table name includes Node_Id, and the grid binding below looks it up by that same
        ' name.
        Sdr.Fill(Sds, "AttndTrans" & Node_Id)
        Scon.Dispose()
        With DataGrid
            ' Clearing the source first makes the grid rebuild its columns from the new table
            ' rather than reuse the old layout.
            .DataSource = Nothing
            .DataSource = Sds.Tables("AttndTrans" & Node_Id)
            .Refresh()

            .Cols(0).Width = 150                                        'Department
            .Cols(1).Width = 240                                        'Name
            .Cols(2).Width = 200                                        'Designation
            .Cols(3).Width = 75                                         'Atn_Date
            .Cols(4).Width = 75                                         'Atn_Time
            ' ShiftName, Supervisor and every raw column are hidden but stay bound, so the key
            ' handlers can still read RNo and InOut by name.
            .Cols(5).Visible = False
            .Cols(6).Width = 30
            .Cols(7).Width = 200                                        'details
            .Cols(8).Visible = False
            For i As Integer = 9 To .Cols.Count - 1
                .Cols(i).Visible = False
            Next
            .Focus()
        End With
    End Sub

    Private Sub DataGrid_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid.Enter
        ' The help text lists exactly the keys that DataGrid_KeyDown acts on.
        LblHelp.Text = "[P] PRINT  [F4] EXCEL POSTING  [DELETE]  DELETE THE RECORD  [O] IN TO OUT  [I] OUT TO IN"
    End Sub

    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown

        ' Escape is ignored here, so it never reaches the branches below.
        If e.KeyCode = Keys.Escape Then Exit Sub

        If e.KeyCode = Keys.P Then
            If MsgBox("Do You Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The current time is added to the print title so that separate printouts can be
                ' told apart.
                Me.DataGrid.PrintGrid("ATTENDANCE-" & Now.ToString, C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog)
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim sd As New SaveFileDialog
            Dim obj As Object
            Dim FileToOpen As String = ""

            sd.Filter = "(*.xls)|*.xls"
            ' A cancelled dialog leaves FileToOpen empty, which ends in the "InValid File"
            ' message.
            If sd.ShowDialog = Windows.Forms.DialogResult.OK Then
                FileToOpen = sd.FileName
            End If
            sd.Dispose()
            If Trim(FileToOpen) = "" Then
                MsgBox("InValid File", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            ' The file is written before Excel is checked, so the export exists even when Excel
            ' cannot be started; CreateObject only opens it for viewing.
            DataGrid.SaveExcel(FileToOpen, "ATTENDANCE", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Try
                obj = CreateObject("Excel.Application")
            Catch ex As Exception
                obj = Nothing
            End Try
            If obj Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            Else
                ' obj is late-bound, so these calls resolve at run time against the Excel
                ' automation object.
                obj.Workbooks.Open(FileToOpen)
                obj.Visible = True
            End If
        ElseIf e.KeyCode = Keys.Delete Then
            With DataGrid
                Dim Reason As String
                Reason = Trim(InputBox("Enter the Delete Reason"))
                If Trim(Reason) = "" Then
                    MsgBox("Invalid Reason", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                ' This is a soft delete: de='Y' is excluded by both view queries. Single quotes in
                ' the reason are doubled, so "don't" becomes "don''t". The time is built without
                ' zero padding, for example "9:5:7".
                If SKCREATE("UpDate StaffAttnd set Transfered='',de='Y',DelReason='" & Replace(Trim(Reason), "'", "''") & "',destaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Rno=" & Val(.Item(.Row, "RNo")) & "", MainCon) = True Then
                    ' Running View again applies the same filters, so the deleted row drops out of
                    ' the grid.
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Failure", MsgBoxStyle.OkOnly)
                End If
            End With
        ElseIf e.KeyCode = Keys.O Then
            With DataGrid
                ' The database is updated only when the flag actually changes. On success, both
                ' the raw InOut and the displayed InOu cells are set, which keeps the grid in step
                ' without a new query.
                If Trim(UCase(.Item(.Row, "InOut"))) = "O" Then
                    MsgBox("Already Out", MsgBoxStyle.OkOnly)
                    Exit Sub
                Else
                    If SKCREATE("UpDate StaffAttnd set Transfered='',Inout='O',AInOut='O' where Rno=" & Val(.Item(.Row, "RNo")) & "", MainCon) = True Then
                        .Item(.Row, "InOut") = "O"
                        .Item(.Row, "InOu") = "O"
                    Else
                        MsgBox("Failure", MsgBoxStyle.OkOnly)
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.I Then
            With DataGrid
                ' This mirrors the O branch with the opposite flag.
                If Trim(UCase(.Item(.Row, "InOut"))) = "I" Then
                    MsgBox("Already In", MsgBoxStyle.OkOnly)
                    Exit Sub
                Else
                    If SKCREATE("UpDate StaffAttnd set Transfered='',Inout='I',AInOut='I' where Rno=" & Val(.Item(.Row, "RNo")) & "", MainCon) = True Then
                        .Item(.Row, "InOut") = "I"
                        .Item(.Row, "InOu") = "I"
                    Else
                        MsgBox("Failure", MsgBoxStyle.OkOnly)
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub cmdCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCamara.Click
        ' The live preview appears in PhotoPicture1 while the stored photo box is hidden.
        PhotoPicture.Visible = False
        PhotoPicture1.Visible = True
        PhotoPicture1.Width = 625
        PhotoPicture1.Height = 500
        PhotoPicture1.Top = 0
        PhotoPicture1.Left = 0
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        ' The capture window is a child of PhotoPicture1 and has its size. A zero handle means it
        ' was not created, so no messages are sent.
        hCap = capCreateCaptureWindow("Take a Camera Shot", &H50000000, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32, 0)
        If (hCap <> 0) Then
            'coonect capture window a driver 
            SendMessage(hCap, WM_CAP_DRIVER_CONNECT, 0, 0)
            'set the preview rate 
            SendMessage(hCap, WM_CAP_SET_PREVIEWRATE, &H42, 0)
            'enable preview 
            SendMessage(hCap, WM_CAP_SET_PREVIEW, True, 0)
        End If

    End Sub

    Private Sub cmdCloseCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click
        ' The driver is disconnected before the window is destroyed, and then the stored-photo box
        ' is shown again.
        Dim bOK As Integer

        'Disconnect capture driver 
        bOK = SendMessage(hCap, WM_CAP_DRIVER_DISCONNECT, 0, 0)
        'Destroy the capture window 
        SendMessage(hCap, &H10, 0, 0)
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub

    ''' <summary>
    ''' Preview is paused while the frame is saved, and the saved file is then loaded into
    ''' PhotoPicture. Closing the camera at the end means each snap ends the session.
    ''' </summary>
    Private Sub cmdSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSnap.Click
        Dim SKWebC1 As SKWEBCAM
        SKWebC1 = New SKWEBCAM

        'Freeze Screen 
        SendMessage(hCap, WM_CAP_SET_PREVIEW, 0, 0)
        'Save the image to a file 
        SKWebC1.SKWeb(hCap, WM_CAP_FILE_SAVEDIB, 0, SKCurDir & "\" & Node_Id & ".JPG")
        'Turns video preivew back on 
        SendMessage(hCap, WM_CAP_SET_PREVIEW, True, 0)
        PhotoPicture.Load(SKCurDir & "\" & Node_Id & ".jpg")
        'Close now 
        cmdCloseCamara_Click(cmdCloseCamara, e)
    End Sub

    Private Sub cmdphotoclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click
        ' Clearing resets the photo box to lantalor.jpg in SKCurDir.
        PhotoPicture.Load(SKCurDir & "\" & "lantalor.jpg")
    End Sub

    Private Sub cmdFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        ' Emptying FileName first means a cancelled dialog leaves it blank rather than keeping the
        ' previous pick.
        SKOpenFileDialog.FileName = ""
        SKOpenFileDialog.ShowDialog()
        ' Dir returns an empty string for a missing file, so a cancelled or stale choice falls
        ' back to lantalor.jpg.
        If Trim(SKOpenFileDialog.FileName) = "" Or FileSystem.Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(SKCurDir & "\" & "lantalor.jpg")
        Else
            ' The chosen file is copied to the same Node_Id path that cmdSnap_Click writes, so
            ' both sources leave the photo in one place.
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_Id & ".jpg")
            PhotoPicture.Load(SKCurDir & "\" & Node_Id & ".jpg")
        End If
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub

    ''' <summary>
    ''' Ctl is late-bound; a Pattern of 1 gives Aqua, and any other value gives White.
    ''' </summary>
    Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = System.Drawing.Color.Aqua
        Else
            Ctl.BackColor = System.Drawing.Color.White
        End If
    End Sub

    ''' <summary>
    ''' Str is late-bound and must expose an image property. A Pattern of 1 takes cmdfocus's image,
    ''' and any other value takes cmdlostfocus's image.
    ''' </summary>
    Sub SKimage(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.image = cmdfocus.Image
        Else
            Str.image = cmdlostfocus.Image
        End If
    End Sub

    ''' <summary>
    ''' When CmdAdd loses focus, all seven command buttons go back to the lost-focus image.
    ''' </summary>
    Private Sub CmdAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.LostFocus
        SKimage(CmdAdd, 0)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 0)
    End Sub

    Private Sub CmdAdd_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseHover
        ' Hover highlights whichever button raised the event, and leaving resets it.
        SKimage(sender, 1)
    End Sub

    Private Sub CmdAdd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseLeave
        SKimage(sender, 0)
    End Sub

    ''' <summary>
    ''' Each command click highlights only its own button and resets the other six.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        SKimage(CmdAdd, 0)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 1)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 0)
    End Sub

    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        SKimage(CmdAdd, 0)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 1)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 0)
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        SKimage(CmdAdd, 0)
        SKimage(CmdSave, 1)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 0)
    End Sub

    ''' <summary>
    ''' This is the same hover highlight as for CmdAdd, applied to the sender.
    ''' </summary>
    Private Sub CmdDelete_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseHover
        SKimage(sender, 1)
    End Sub

    Private Sub CmdEdit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseHover
        SKimage(sender, 1)
    End Sub
End Class
