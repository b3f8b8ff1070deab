' Part of the holiday form that handles operator login, a date-range listing of holiday records,
' printing, Excel export and soft deletion from the grid, photo capture, and button highlighting.
' PanelSavMast.Enabled is the shared gate: only a successful password lookup turns it on, and
' CmdView_Click returns an empty grid while it is off. The camera handlers share the capture
' handle hCap, so cmdCamara_Click must run before cmdSnap_Click or cmdCloseCamara_Click. Snapshots
' and chosen files both end up as the Node_Id .jpg in SKCurDir, which PhotoPicture then loads.
Imports System.Data.SqlClient
Partial Public Class FrmHolidays
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refuses an operator without the SK2 rights: the password is asked for again and the entry
    ''' panel stays shut.
    ''' </summary>
    Private Sub AccessDenied()
        MsgBox("Access Denied")
        StrPass = False
        TxtOper_Pass.Text = ""
        lblUserName.Text = ""
        lblUserCode.Text = ""
        PanelSavMast.Enabled = False
        TxtOper_Pass.Focus()
    End Sub

    ''' <summary>
    ''' Looks up the trimmed password in operator. A match enables the panel and shows the
    ''' operator's name and code, then the SK2 rights check may still revoke it through
    ''' AccessDenied. No match clears the labels, shuts the panel and returns focus to the box. The
    ''' reader is closed on both branches before any message box or rights check.
    ''' </summary>
    Private Sub TxtOper_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Leave
        Call BackColorSk(sender, 0)
        ' The password lookup runs only while StrPass is True. Keys typed since the last lookup
        ' are first put in the box as their built string, as Enter does.
        If StrPass = True Then
            If b <> "" Then TxtOper_Pass.Text = b
            b = Nothing
            MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", conset.MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            ' An open connection is closed first, so Open below is always called on a closed
            ' connection.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            If MainForm.RSS.Read Then
                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS!OperName
                lblUserCode.Text = MainForm.RSS!Oper_Code
                MainForm.RSS.Close()
                ' Or, not OrElse, so both SKAccess and SKVisible are evaluated before either
                ' result is tested. Val turns the label text into the code, e.g. "12" gives 12.
                If SKAccess("SK2", Val(lblUserCode.Text)) = False Or SKVisible("SK2", Val(lblUserCode.Text)) = False Then
                    AccessDenied()
                End If
            Else
                MainForm.RSS.Close()
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                PanelSavMast.Enabled = False
                TxtOper_Pass.Focus()
            End If
        End If
    End Sub
    Private Sub cls()
    End Sub
    ''' <summary>
    ''' Delete removes the first selected item, then rewrites each item's text as its 1-based
    ''' position. Removing the second of four items leaves 1, 2, 3. With nothing selected, nothing
    ''' happens.
    ''' </summary>
    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim itm As Integer
        With LstAdd
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For itm = 1 To .Items.Count
                    .Items(itm - 1).Text = itm
                Next
            End If
        End With
    End Sub
    ''' <summary>
    ''' Highlights only Exit, clears the password and shuts the panel, so View shows nothing until
    ''' the next login. StrPass is left as it is. The form is minimized rather than closed before
    ''' MainForm.ViewSet runs.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Call SKimage(CmdAdd, 0)
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 1)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 0)
        TxtOper_Pass.Text = ""
        PanelSavMast.Enabled = False
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 0)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 1)
        ' Without a successful login the grid is just cleared.
        If PanelSavMast.Enabled = False Then
            DataGrid.DataSource = Nothing
            Exit Sub
        End If

        ' A separate connection built from conset.MainStr is used here, not conset.MainCon.
        Dim MainCon As SqlConnection = New SqlClient.SqlConnection
        MainCon.ConnectionString = conset.MainStr
        MainCon.Open()
        Dim SqlStr As String
        ' The leading Null columns fix the grid positions ahead of S.*. Rows with De = 'Y' (marked
        ' by the Delete key below) are excluded. RDate is bounded by both pickers formatted
        ' dd/MMM/yyyy, and R_Date is shown with SQL Server style 103 (dd/mm/yyyy).
        SqlStr = "Select Null Department,Null OperName,Null Designation,convert(varchar,S.RDate,103) R_Date,Null Atn_Time,Types TypeDetails,Nos Days,Null InOu,S.Remarks Details,Null Supervisor,* From HoliDays S where isnull(S.De,'')<>'Y' and S.Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        If Trim(CboType.Text) <> "" Then
            ' The type filter applies only when CboType has text. The @Types parameter below is
            ' added either way and is simply unreferenced when the filter is absent.
            SqlStr = SqlStr + " and Types=@Types "
        End If
        SqlStr = SqlStr + " Order By S.RDate"
        Dim da As SqlDataAdapter = New SqlDataAdapter(SqlStr, MainCon)
        da.SelectCommand.Parameters.AddWithValue("@Types", UCase(Trim(CboType.Text)))
        Dim ds As New DataSet
        ' The table name carries Node_Id, and the same name is used to bind it below.
        da.Fill(ds, "AttndTrans" & conset.Node_Id)
        ' Fill has already copied the rows into ds, so the connection can go before binding.
        MainCon.Dispose()
        With DataGrid
            ' The old binding is dropped before the new table is bound.
            .DataSource = Nothing
            .DataSource = ds.Tables("AttndTrans" & conset.Node_Id)
            .Refresh()
            ' Columns are set by index. Only 3, 5, 6 and 8 stay visible, and the loop from 9 hides
            ' everything after, including every field pulled in by *.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Width = 75
            .Cols(4).Visible = False
            .Cols(5).Width = 150
            .Cols(7).Visible = False
            .Cols(8).Width = 300
            .Cols(9).Visible = False
            For I As Integer = 9 To .Cols.Count - 1
                .Cols(I).Visible = False
            Next
            .Focus()
        End With
    End Sub
    Private Sub DataGrid_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid.Enter
        LblHelp.Text = "[P] PRINT  [F4] EXCEL POSTING  [DELETE]  DELETE THE RECORD  [O] IN TO OUT  [I] OUT TO IN"
    End Sub

    ''' <summary>
    ''' Escape is ignored. P prints after a Yes, titled with the type and the current time. F4
    ''' exports to Excel. Delete soft-deletes the current row.
    ''' </summary>
    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        If e.KeyCode = Keys.Escape Then
        ElseIf e.KeyCode = Keys.P Then
            If MsgBox("Do You Print", MsgBoxStyle.YesNo) = vbYes Then
                DataGrid.PrintGrid(Trim(CboType.Text) & "-" & Now.ToString, CType(13, C1.Win.C1FlexGrid.PrintGridFlags))
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            ' Cancelling the dialog leaves oStr blank, which stops with "InValid File" before
            ' anything is written.
            Dim oSave As New SaveFileDialog
            Dim oStr As String = ""
            oSave.Filter = "(*.xls)|*.xls"
            If oSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
                oStr = oSave.FileName
            End If
            oSave.Dispose()
            If Trim(oStr) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The grid, fixed cells included, is saved to the chosen file with the type text as
            ' the sheet name. The file is written before Excel is looked for, so it exists even
            ' when Excel cannot be started.
            DataGrid.SaveExcel(oStr, Trim(CboType.Text), C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim App As Object
            Try
                ' Late-bound automation: any failure to create Excel.Application leaves App as
                ' Nothing.
                App = CreateObject("Excel.Application")
            Catch ex As Exception
                App = Nothing
            End Try
            If App Is Nothing Then
                MsgBox("It appears that Excel is not installed on this " & _
            "machine. This operation requires MS Excel to be " & _
            "installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            App.Workbooks.Open(oStr)
            App.Visible = True
        ElseIf e.KeyCode = Keys.Delete Then
            With DataGrid
                ' Marks the current row's RNo as deleted rather than removing it. It records the
                ' staff code from frmRENVARA.lblusercode (another form's label), the date, and an
                ' unpadded time, e.g. 09:05:03 is stored as '9:5:3'. On success the view is rerun,
                ' and its De filter drops the row from the grid.
                If conset.SKCREATE("UpDate HoliDays set Transfered='',de='Y',destaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Rno=" & Val(.Item(.Row, "RNo")) & "", conset.MainCon) = True Then
                    Call Me.CmdView_Click(Me.CmdView, conset.SKClick)
                Else
                    MsgBox("Failure")
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Swaps the photo box for PhotoPicture1 at 625×500 in the corner, then opens a capture window
    ''' in it. The handle is kept in hCap for snap and close.
    ''' </summary>
    Private Sub cmdCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCamara.Click
        PhotoPicture.Visible = False
        PhotoPicture1.Visible = True
        PhotoPicture1.Width = 625
        PhotoPicture1.Height = 500
        PhotoPicture1.Top = 0
        PhotoPicture1.Left = 0
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        ' The capture window is a child of PhotoPicture1, sized to its pixel size. A zero
        ' handle means it was not created, so no messages are sent.
        hCap = conset.capCreateCaptureWindow("Take a Camera Shot", WS_CHILD Or WS_VISIBLE, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32, 0)
        If hCap Then
            Call conset.SendMessage(hCap, WM_CAP_DRIVER_CONNECT, 0, 0)
            ' The preview rate is in milliseconds, so 66 gives about 15 frames per second. The -1
            ' on the next line turns preview on.
            Call conset.SendMessage(hCap, WM_CAP_SET_PREVIEWRATE, 66, 0)
            Call conset.SendMessage(hCap, WM_CAP_SET_PREVIEW, -1, 0)
        End If
    End Sub

    ''' <summary>
    ''' Disconnects the driver and destroys the window held in hCap, then shows PhotoPicture again
    ''' in place of the preview box.
    ''' </summary>
    Private Sub cmdCloseCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click
        Call conset.SendMessage(hCap, WM_CAP_DRIVER_DISCONNECT, 0, 0)
        'Destroy the capture window 
        Call conset.SendMessage(hCap, &H10, 0, 0)
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub

    ''' <summary>
    ''' Preview is paused while the frame is saved to SKCurDir\Node_Id, then resumed. The saved file
    ''' is loaded into PhotoPicture, and the camera is closed, which also swaps the boxes back. The
    ''' file must be written before Load reads it.
    ''' </summary>
    Private Sub cmdSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSnap.Click
        Dim WebCam As SKWEBCAMARA.SKWEBCAM
        WebCam = New SKWEBCAMARA.SKWEBCAM
        Call conset.SendMessage(hCap, WM_CAP_SET_PREVIEW, 0, 0)

        WebCam.SKWeb(hCap, WM_CAP_SAVEDIB, 0, conset.SKCurDir & "\" & conset.Node_Id & ".JPG")

        Call conset.SendMessage(hCap, WM_CAP_SET_PREVIEW, -1, 0)
        ' Same file as saved above. Windows paths ignore the .JPG/.jpg case difference.
        PhotoPicture.Load(conset.SKCurDir & "\" & conset.Node_Id & ".jpg")
        Call Me.cmdCloseCamara_Click(Me.cmdCloseCamara, e)
    End Sub

    Private Sub cmdphotoclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click
        ' Restores the default lantalor.jpg image from SKCurDir.
        PhotoPicture.Load(conset.SKCurDir & "\lantalor.jpg")
    End Sub

    Private Sub cmdFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        SKOpenFileDialog.FileName = ""
        SKOpenFileDialog.ShowDialog()
        ' A blank name or a path that no longer exists falls back to the default lantalor.jpg.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(conset.SKCurDir & "\lantalor.jpg")
        Else
            ' The chosen file is copied to the same per-node path the snapshot uses, so the photo
            ' ends up in one place whichever source filled it.
            FileCopy(SKOpenFileDialog.FileName, conset.SKCurDir & "\" & conset.Node_Id & ".jpg")
            PhotoPicture.Load(conset.SKCurDir & "\" & conset.Node_Id & ".jpg")

        End If
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub
    ''' <summary>
    ''' Late-bound on Object. Pattern 1 paints aqua as a focus cue, and any other value paints
    ''' white. cboStaff_Enter passes 1 and the password box's Leave passes 0.
    ''' </summary>
    Public Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Color.Aqua
        Else
            Ctl.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Late-bound Image swap. Pattern 1 copies cmdfocus's image, and any other value copies
    ''' cmdlostfocus's, giving the highlighted and plain button looks.
    ''' </summary>
    Public Sub SKimage(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.image = cmdfocus.Image
        Else
            Str.image = cmdlostfocus.Image
        End If
    End Sub

    ''' <summary>
    ''' Resets all seven buttons to the plain image when Add loses focus.
    ''' </summary>
    Private Sub CmdAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.LostFocus
        Call SKimage(CmdAdd, 0)
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 0)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 0)
    End Sub

    Private Sub CmdAdd_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseHover
        ' Each hover and leave handler passes its own sender, so only that button changes.
        Call SKimage(sender, 1)
    End Sub

    Private Sub CmdAdd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseLeave
        Call SKimage(sender, 0)
    End Sub

    ''' <summary>
    ''' Delete, Edit and Save clicks only move the highlight to themselves here. Record deletion
    ''' happens from the grid's Delete key.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Call SKimage(CmdAdd, 0)
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 0)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 1)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 0)
    End Sub

    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Call SKimage(CmdAdd, 0)
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 0)
        Call SKimage(CmdEdit, 1)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 0)
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Call SKimage(CmdAdd, 0)
        Call SKimage(CmdSave, 1)
        Call SKimage(CmdExit, 0)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 0)
    End Sub

    Private Sub CmdDelete_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseHover
        Call SKimage(sender, 1)
    End Sub

    Private Sub CmdEdit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseHover
        Call SKimage(sender, 1)
    End Sub

    Private Sub CmdExit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseHover
        Call SKimage(sender, 1)
    End Sub

    Private Sub CmdSave_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseHover
        Call SKimage(sender, 1)
    End Sub

    Private Sub CmdView_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseHover
        Call SKimage(sender, 1)
    End Sub

    Private Sub CmdDelete_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseLeave
        Call SKimage(sender, 0)
    End Sub

    Private Sub CmdEdit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseLeave
        Call SKimage(sender, 0)
    End Sub

    Private Sub CmdExit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseLeave
        Call SKimage(sender, 0)
    End Sub

    Private Sub CmdSave_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseLeave
        Call SKimage(sender, 0)
    End Sub

    Private Sub CmdView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseLeave
        Call SKimage(sender, 0)
    End Sub

    Private Sub cboStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStaff.Enter
        Call BackColorSk(sender, 1)
    End Sub

End Class
