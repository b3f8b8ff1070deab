' Runs the staff shifts form's operator login, lists shift records in a C1FlexGrid, and sets the
' staff photo from a webcam or a file. Leaving the password box looks the password up in operator
' and opens PanelSavMast only when a row is found and both SK2 checks pass. CmdView_Click returns
' an empty grid while that panel is shut. From the grid the rows can be printed, exported to Excel
' or soft-deleted. State is shared through StrPass, StrPassword, MainForm.StrSql/RSS on MainCon,
' the capture handle hCap, and the Node_Id photo file in SKCurDir. The camera must be opened with
' cmdCamara before cmdSnap or cmdCloseCamara use hCap.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class FrmStaffShifts
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdCloseCamara As System.Windows.Forms.Button
    Public WithEvents cmdPwdClear As System.Windows.Forms.Button

    ''' <summary>
    ''' Sends focus back to the password box while it is blank; otherwise opens the entry panel and
    ''' moves on to the staff combo.
    ''' </summary>
    Private Sub emp()
        If Trim(TxtOper_Pass.Text) = "" Then
            TxtOper_Pass.Focus()
        Else
            PanelSavMast.Enabled = True
            cboStaff.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Logs the operator out by clearing the password and user labels, shutting the entry panel and
    ''' stopping SKTimer, with only the clear button shown highlighted.
    ''' </summary>
    Private Sub cmdPwdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPwdClear.Click
        SKimage(CmdAdd, 0)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 1)
        TxtOper_Pass.Text = ""
        lblUserName.Text = ""
        lblUserCode.Text = ""
        PanelSavMast.Enabled = False
        SKTimer.Enabled = False
    End Sub

    ''' <summary>
    ''' Refuses an operator without the SK2 rights: the password is asked for again and the entry
    ''' panel stays shut.
    ''' </summary>
    Private Sub AccessDenied()
        MsgBox("Access Denied")
        ' With StrPass False, later Leave events on the password box do no lookup until StrPass is
        ' set True again.
        StrPass = False
        TxtOper_Pass.Text = ""
        lblUserName.Text = ""
        lblUserCode.Text = ""
        PanelSavMast.Enabled = False
        TxtOper_Pass.Focus()
    End Sub

    ''' <summary>
    ''' Un-highlights the box, then checks the typed password against the operator table and fills
    ''' the user labels from the matching row.
    ''' </summary>
    Private Sub TxtOper_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Leave
        BackColorSk(sender, 0)

        ' The password is looked up only while StrPass is True. Otherwise leaving the box only
        ' resets its colour. Keys typed since the last lookup are first put in the box as their
        ' built string, as Enter does.
        If StrPass = True Then
            If StrPassword <> "" Then TxtOper_Pass.Text = StrPassword
            StrPassword = Nothing
            ' The password goes in as a parameter. MainCon is closed if open and then reopened, so
            ' the reader below always starts on a freshly opened connection.
            MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@OperPass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@OperPass", Trim(TxtOper_Pass.Text))
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            ' Only the first matching operator row is read; any other row with the same password
            ' is ignored.
            If MainForm.RSS.Read() Then
                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")
                ' The reader is closed in both branches so MainForm.RSS is not left open on
                ' MainCon.
                MainForm.RSS.Close()
                ' Both SKAccess and SKVisible must return True for SK2, and Or evaluates both
                ' calls. Val turns the code label, e.g. "12", into 12.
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
    ''' Delete removes the first selected item, then renumbers every remaining item's Text from 1.
    ''' For example, deleting the second of four leaves 1, 2, 3. With no selection nothing happens.
    ''' </summary>
    Private Sub LstAdd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        With LstAdd
            If e.KeyCode = Keys.Delete And (.SelectedItems.Count > 0) Then
                .SelectedItems(0).Remove()
                For E1 As Integer = 1 To .Items.Count
                    .Items.Item(E1 - 1).Text = E1
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Exit does not close the form. It clears the password, locks the panel, minimizes the form,
    ''' shows MainForm.Picture1 and calls MainForm.ViewSet.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        SKimage(CmdAdd, 0)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 1)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 0)
        TxtOper_Pass.Text = ""
        PanelSavMast.Enabled = False
        MainForm.Picture1.Visible = True
        WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Fills the grid with the shift rows between the two dates, optionally filtered by department
    ''' and staff. Unlike the other buttons, it leaves the CmdAdd and cmdPwdClear images as they
    ''' are.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 1)

        ' Without a logged-in operator the grid is emptied and no query runs.
        If Not PanelSavMast.Enabled Then
            DataGrid.DataSource = Nothing
            Exit Sub
        End If

        Dim SqlConnection As New SqlConnection
        SqlConnection.ConnectionString = MainStr
        SqlConnection.Open()

        ' The first nine columns are Department, OperName, Designation, R_Date (SQL style 103,
        ' dd/mm/yyyy), Atn_Time, ShiftName, InOu, Details and Supervisor. Atn_Time, InOu and
        ' Supervisor are always null here. Rows whose De is 'Y' are excluded, and both ends of the
        ' date range are included.
        Dim Sqlstr As String = "Select (Select top 1 Department from Department where Departmentcode=O.DepartmentCode and isnull(active,'')<>'N') Department, O.OperName,(Select Designation from Designation where Designationcode=O.DesignationCode and isnull(active,'')<>'N') Designation,convert(varchar,S.RDate,103) R_Date,Null Atn_Time,(Select ShiftName from Shifts where ShiftCode=S.Shifts) ShiftName,Null InOu,cast((case when isnull(S.AutoManual,'')='A' then '' else AutoManual end) as char(4)) +  S.Remarks Details,Null Supervisor,* From StaffShifts S inner join Operator O on O.Oper_Code=S.Oper_Code where isnull(S.De,'')<>'Y' and S.Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ' The code is whatever follows the backtick in the combo text, so "Sales`4" gives Val("4")
        ' = 4. Without a backtick, InStr gives 0 and Mid takes the whole text, whose Val is 0 for
        ' a plain name, so no filter is added.
        If Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1))) > 0 Then
            Sqlstr = Sqlstr & " and O.DepartmentCode=" & Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1)))
        End If
        If Not Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) = 0 Then
            Sqlstr = Sqlstr & " and S.Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1)))
        End If

        ' The sort keeps each department's staff together and each person's shifts in date order.
        Sqlstr = Sqlstr & " Order By DepartMent,O.OperName,S.RDate"

        Dim SqlDataAdapter As New SqlDataAdapter(Sqlstr, SqlConnection)
        Dim DataSet As New DataSet
        ' The table name carries Node_Id, and the same name is used when binding below.
        SqlDataAdapter.Fill(DataSet, "AttndTrans" & Node_Id)
        SqlConnection.Close()

        With DataGrid
            .DataSource = Nothing
            .DataSource = DataSet.Tables("AttndTrans" & Node_Id)
            .Refresh()
            ' Widths apply to the first nine selected columns. Columns 9 onward come from S.* and
            ' O.* and are hidden, but they stay in the bound table, so the Delete key can still
            ' read RNo by name.
            .Cols(0).Width = 150
            .Cols(1).Width = 240
            .Cols(2).Width = 200
            .Cols(3).Width = 75
            .Cols(4).Visible = False
            .Cols(5).Width = 100
            .Cols(6).Visible = False
            .Cols(7).Width = 300
            .Cols(8).Visible = False
            For j As Integer = 9 To .Cols.Count - 1
                .Cols(j).Visible = False
            Next
            .Focus()
        End With
    End Sub

    Private Sub DataGrid_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid.Enter
        LblHelp.Text = "[P] PRINT  [F4] EXCEL POSTING  [DELETE]  DELETE THE RECORD  [O] IN TO OUT  [I] OUT TO IN"
    End Sub

    ''' <summary>
    ''' P prints, F4 exports to Excel and Delete soft-deletes the current row. Escape and any other
    ''' key do nothing.
    ''' </summary>
    Private Sub DataGrid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        If e.KeyCode = Keys.Escape Then
            Exit Sub
        ElseIf e.KeyCode = Keys.P Then
            ' Printing asks for confirmation, titles the job STAFFSHIFTS- plus the current time,
            ' fits the grid to the page width and shows a preview.
            If MsgBox("Do You Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then DataGrid.PrintGrid("STAFFSHIFTS-" & Now.ToString, C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog)
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SaveDialog As New SaveFileDialog
            Dim str As String = ""

            SaveDialog.Filter = "(*.xls)|*.xls"
            If SaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                str = SaveDialog.FileName

            End If
            SaveDialog.Dispose()

            If Trim(str) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The .xls file is written before Excel is looked for, so it remains on disk even when
            ' Excel cannot be started.
            DataGrid.SaveExcel(str, "STAFFSHIFTS", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim oExcel As Object

            Try
                ' Excel is started late-bound; any failure is caught and leaves oExcel as Nothing.
                oExcel = CreateObject("Excel.Application")
            Catch ex As Exception
                oExcel = Nothing
            End Try

            If oExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. " & "This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub

            End If
            oExcel.Workbooks.Open(str)
            oExcel.Visible = True

        ElseIf e.KeyCode = Keys.Delete Then
            With DataGrid
                ' This is a soft delete. It sets de='Y', records the operator from
                ' frmRENVARA.lblusercode with the date and time, and clears Transfered. The time
                ' parts are not padded, so 9:05:07 is stored as 9:5:7.
                If SKCREATE("UpDate StaffShifts set Transfered='',de='Y',destaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Rno=" & Val(.Item(.Row, "RNo")) & "", MainCon) Then
                    ' After a successful update, the view is run again so the deleted row drops
                    ' out of the grid.
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Failure")
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Swaps in PhotoPicture1, sized 625 by 500 at the origin, as the parent of a child capture
    ''' window. hCap keeps that window for the snap and close handlers.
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

        hCap = capCreateCaptureWindow("Take a Camera Shot", WS_CHILD Or WS_VISIBLE, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32, 0)
        ' A zero handle means the capture window was not created, so no messages are sent.
        If hCap = 0 Then Exit Sub

        'sending back as False if  failed to connect
        SendMessage(hCap, WM_CAP_DRIVER_CONNECT, 0, 0)
        ' The preview rate is given in milliseconds, so 66 gives about 15 frames a second. The -1
        ' below is a nonzero value that turns preview on.
        SendMessage(hCap, WM_CAP_SET_PREVIEWRATE, 66, 0)
        SendMessage(hCap, WM_CAP_SET_PREVIEW, -1, 0)
    End Sub

    ''' <summary>
    ''' Disconnects the driver and closes the capture window held in hCap, then shows the still
    ''' picture box again.
    ''' </summary>
    Private Sub cmdCloseCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click
        SendMessage(hCap, WM_CAP_DRIVER_DISCONNECT, 0, 0)
        'Destroy the capture window 
        SendMessage(hCap, &H10, 0, 0)
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub

    ''' <summary>
    ''' Pauses the preview while the frame is saved to Node_Id.JPG in SKCurDir, loads that file into
    ''' PhotoPicture and closes the camera. Windows file names ignore case, so the .JPG save and the
    ''' .jpg load refer to the same file.
    ''' </summary>
    Private Sub cmdSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSnap.Click
        '(* Camera Snap Service and Disconnect the device   *) 
        Dim WebCam As New SKWEBCAMARA.SKWEBCAM
        SendMessage(hCap, WM_CAP_SET_PREVIEW, 0, 0)
        WebCam.SKWeb(hCap, WM_CAP_SAVEDIB, 0, SKCurDir & "\" & Node_Id & ".JPG")
        SendMessage(hCap, WM_CAP_SET_PREVIEW, -1, 0)
        PhotoPicture.Load(SKCurDir & "\" & Node_Id & ".jpg")
        cmdCloseCamara_Click(cmdCloseCamara, e)
    End Sub

    Private Sub cmdphotoclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click
        ' Resets the photo to the default lantalor.jpg in SKCurDir.
        PhotoPicture.Load(SKCurDir & "\" & "lantalor.jpg")
    End Sub

    Private Sub cmdFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        SKOpenFileDialog.FileName = ""
        SKOpenFileDialog.ShowDialog()
        ' An empty or missing file name falls back to the default lantalor.jpg.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(SKCurDir & "\" & "lantalor.jpg")
        Else
            ' The chosen file is copied under the same Node_Id name a camera snap uses, replacing
            ' any earlier photo.
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_Id & ".jpg")
            PhotoPicture.Load(SKCurDir & "\" & Node_Id & ".jpg")

        End If

        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()

    End Sub

    ''' <summary>
    ''' Late-bound, so it works for any control with a BackColor. A Pattern of 1 sets aqua for
    ''' focus, and any other value sets white.
    ''' </summary>
    Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Drawing.Color.Aqua
        Else
            Ctl.BackColor = Drawing.Color.White

        End If
    End Sub

    ''' <summary>
    ''' Copies the image from the hidden cmdfocus button for a Pattern of 1, and from cmdlostfocus
    ''' for any other value, onto the given control through late binding.
    ''' </summary>
    Sub SKimage(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.image = cmdfocus.Image
        Else
            Str.image = cmdlostfocus.Image
        End If
    End Sub

    ''' <summary>
    ''' When CmdAdd loses focus, all seven buttons go back to the unfocused image.
    ''' </summary>
    Private Sub CmdAdd_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.LostFocus
        SKimage(CmdAdd, 0)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 0)
    End Sub

    ''' <summary>
    ''' Each hover handler highlights the button under the mouse, and the matching MouseLeave
    ''' handler restores it.
    ''' </summary>
    Private Sub CmdAdd_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseHover
        SKimage(sender, 1)
    End Sub

    Private Sub CmdAdd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseLeave
        SKimage(sender, 0)
    End Sub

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

    Private Sub CmdDelete_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseHover
        SKimage(sender, 1)
    End Sub

    Private Sub CmdEdit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseHover
        SKimage(sender, 1)
    End Sub

    Private Sub CmdExit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseHover
        SKimage(sender, 1)
    End Sub

    Private Sub CmdSave_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseHover
        SKimage(sender, 1)
    End Sub

    Private Sub CmdView_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseHover
        SKimage(sender, 1)
    End Sub

    Private Sub CmdDelete_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseLeave
        SKimage(sender, 0)
    End Sub

    Private Sub CmdEdit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseLeave
        SKimage(sender, 0)
    End Sub

    Private Sub CmdExit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseLeave
        SKimage(sender, 0)
    End Sub

    Private Sub CmdSave_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseLeave
        SKimage(sender, 0)
    End Sub

    Private Sub CmdView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseLeave
        SKimage(sender, 0)
    End Sub

    ''' <summary>
    ''' Marks the staff combo as the active field while it has focus.
    ''' </summary>
    Private Sub cboStaff_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStaff.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
