' Handles the staff attendance view and the staff photo on this form. Leaving TxtOper_Pass looks
' the password up in the operator table, and a match that also has SK2 rights enables
' PanelSavMast. CmdView_Click needs that panel enabled before it loads StaffAttnds rows for the
' chosen dates, department, staff and attendance type into DataGrid. Keys in the grid print it,
' export it to an .xls file opened in Excel, or soft-delete the current row and reload. The camera
' buttons share the capture handle hCap, so cmdCamara must run before snap or close, and the photo
' is saved under SKCurDir with Node_Id as its name.
Imports System.IO
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class FrmStaffPermission
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refuses an operator without the SK2 rights: the password is asked for again and the entry
    ''' panel stays shut.
    ''' </summary>
    Private Sub AccessDenied()
        ' Setting StrPass to False makes later leaves of the password box skip the lookup until
        ' StrPass is set True again.
        MsgBox("Access Denied")
        StrPass = False
        TxtOper_Pass.Text = ""
        lblUserName.Text = ""
        lblUserCode.Text = ""
        PanelSavMast.Enabled = False
        TxtOper_Pass.Focus()
    End Sub

    Private Sub TxtOper_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Leave
        BackColorSk(sender, 0)
        ' The operator lookup runs only while StrPass is True.
        If StrPass = True Then
            If b <> "" Then TxtOper_Pass.Text = b
            b = Nothing
            MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@OperPass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@OperPass", Trim(TxtOper_Pass.Text))
            ' Any connection state other than Closed counts as true here, so an open connection is
            ' closed before Open to avoid opening it twice.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            ' Only the first row returned is used, so if two operators share a password the first
            ' one wins.
            If MainForm.RSS.Read() Then
                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")
                ' The reader is closed before the rights check runs.
                MainForm.RSS.Close()
                ' The panel is enabled at this point, and a failure of either the access check or
                ' the visibility check disables it again through AccessDenied.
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

    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim OpenList As ListView = LstAdd
        Dim i As Integer
        ' Delete removes only the first selected item, then renumbers the remaining texts from 1.
        ' For example, deleting item 2 of 1,2,3 leaves 1,2.
        If e.KeyCode = Keys.Delete And OpenList.Items.Count > 0 And OpenList.SelectedItems.Count > 0 Then
            OpenList.SelectedItems(0).Remove()
            For i = 1 To OpenList.Items.Count
                OpenList.Items(i - 1).Text = i
            Next

        End If
    End Sub

    ''' <summary>
    ''' Exit clears the password and locks the panel, then minimises the form instead of closing it,
    ''' so the form and its fields stay alive.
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
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 1)
        ' Without a successful password check the grid is only cleared and no query runs.
        If PanelSavMast.Enabled = False Then
            DataGrid.DataSource = Nothing
            Exit Sub
        Else
            Dim I As Integer
            Dim MainConset As New SqlConnection
            MainConset.ConnectionString = MainStr
            MainConset.Open()
            ' Between includes both dates, and the range is inlined as dd/MMM/yyyy text. The
            ' department and designation subqueries skip rows with active='N' and give NULL then.
            ' The Null columns keep fixed positions ahead of the raw columns returned by *.
            Dim MainSql As String = "Select (Select top 1 Department from Department where Departmentcode=O.DepartmentCode and isnull(active,'')<>'N') Department, O.OperName,(Select Designation from Designation where Designationcode=O.DesignationCode and isnull(active,'')<>'N') Designation,convert(varchar,S.RDate,103) R_Date,Null Atn_Time,AttndType TypeDetails,Nos Days,Null InOu,S.Remarks Details,Null Supervisor,* From StaffAttnds S inner join Operator O on O.Oper_Code=S.Oper_Code where isnull(S.De,'')<>'Y' and S.Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The combo text carries a code after a backtick. For "Sales`12", InStr gives 6, Mid
            ' from 7 gives "12", and Val gives 12. Without a backtick InStr gives 0, the whole
            ' text is read, and text that starts with a letter gives 0, so no filter is added.
            If Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1))) > 0 Then MainSql = MainSql & " and O.DepartmentCode=" & Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1)))
            If Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) <> 0 Then MainSql = MainSql & " and S.Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1)))
            ' The type filter is always applied, using the trimmed, upper-cased CboType text as a
            ' parameter.
            MainSql = MainSql & " and AttndType=@AttndType "
            MainSql = MainSql & " Order By DepartMent,O.OperName,S.RDate"
            Dim MasterDa As New SqlDataAdapter(MainSql, MainConset)
            MasterDa.SelectCommand.Parameters.AddWithValue("@AttndType", UCase(Trim(CboType.Text)))
            Dim MasterDs As New DataSet
            MasterDa.Fill(MasterDs, "AttndTrans" & Node_Id)
            MainConset.Close()
            With DataGrid
                .DataSource = Nothing
                .DataSource = MasterDs.Tables("AttndTrans" & Node_Id)
                .Refresh()
                ' Widths and hiding go by column index, so they assume the SELECT column order,
                ' and reordering the SELECT changes which columns are hidden.
                .Cols(0).Width = 150
                .Cols(1).Width = 240
                .Cols(2).Width = 200
                .Cols(3).Width = 75
                .Cols(4).Visible = False
                .Cols(5).Width = 150
                .Cols(7).Visible = False
                .Cols(8).Width = 300
                .Cols(9).Visible = False
                ' Every column from index 9 to the end is hidden, which covers all columns pulled
                ' in by the * of both tables.
                For I = 9 To .Cols.Count - 1
                    .Cols(I).Visible = False
                Next
                .Focus()
            End With
        End If
    End Sub

    Private Sub DataGrid_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid.Enter
        LblHelp.Text = "[P] PRINT  [F4] EXCEL POSTING  [DELETE]  DELETE THE RECORD  [O] IN TO OUT  [I] OUT TO IN"
    End Sub

    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        If e.KeyCode = Keys.Escape Then Exit Sub
        ' The print title is the attendance type followed by the current date and time.
        If e.KeyCode = Keys.P Then
            If MsgBox("Do You Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then DataGrid.PrintGrid(Trim(CboType.Text) & "-" & Now.ToString, CType(13, PrintGridFlags))
        ElseIf e.KeyCode = Keys.F4 Then
            Dim pBox As New SaveFileDialog
            Dim PFname As String = ""
            pBox.Filter = "(*.xls)|*.xls"
            ' Cancelling leaves PFname empty, which ends in the "InValid File" message.
            If pBox.ShowDialog = DialogResult.OK Then
                PFname = pBox.FileName
            End If
            pBox.Dispose()
            If Trim(PFname) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The file is written before Excel is looked for, so it exists even when Excel cannot
            ' be started.
            DataGrid.SaveExcel(PFname, Trim(CboType.Text), FileFlags.IncludeFixedCells)
            Dim ExcelObj As New Object
            Try
                ' Excel is created late-bound through COM. Any failure leaves ExcelObj as Nothing,
                ' and the handler stops after the message.
                ExcelObj = CreateObject("Excel.Application")
            Catch ex As Exception
                ExcelObj = Nothing
            End Try
            If ExcelObj Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ExcelObj.Workbooks.Open(PFname)
            ExcelObj.Visible = True
        ElseIf e.KeyCode = Keys.Delete Then
            With DataGrid
                ' This is a soft delete: the row with the current RNo is flagged de='Y',
                ' Transfered is cleared, and the user code from frmRENVARA is stamped with the
                ' date and time. Time parts are not zero-padded, for example 9:5:3. The view query
                ' excludes de='Y' rows, so reloading drops the row from the grid.
                If SKCREATE("UpDate StaffAttnds set Transfered='',de='Y',destaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Rno=" & Val(.Item(.Row, "RNo")) & "", MainCon) = True Then
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Failure")
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' The still picture is swapped for PhotoPicture1, sized 625 by 500 at the top left, and the
    ''' capture window is created as its child at the same size.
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
        hCap = capCreateCaptureWindow("Take a Camera Shot", WS_VISIBLE + WS_CHILD, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32, 0)
        ' The driver is connected and preview is started only when a nonzero handle came back.
        If hCap Then
            SendMessage(hCap, WM_CAP_DRIVER_CONNECT, 0, 0)
            ' The preview rate is in milliseconds, so 66 gives about 15 frames a second.
            SendMessage(hCap, WM_CAP_SET_PREVIEWRATE, 66, 0)
            SendMessage(hCap, WM_CAP_SET_PREVIEW, True, 0)
        End If
    End Sub


    Private Sub cmdCloseCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click
        ' Closing disconnects the driver before the capture window itself is closed, then shows
        ' the still picture again.
        SendMessage(hCap, WM_CAP_DRIVER_DISCONNECT, False, 0)
        'Destroy the capture window 
        SendMessage(hCap, &H10, 0, 0)
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub
    Private Sub cmdSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSnap.Click
        Dim WebCam As New SKWEBCAMARA.SKWEBCAM
        ' Preview is paused while the frame is saved and resumed afterwards.
        SendMessage(hCap, WM_CAP_SET_PREVIEW, 0, 0)
        ' The frame is saved as Node_Id.JPG in SKCurDir, and the load below reads it back under
        ' the same name.
        WebCam.SKWeb(hCap, WM_CAP_SAVEDIB, 0, SKCurDir & "\" & Node_Id & ".JPG")
        SendMessage(hCap, WM_CAP_SET_PREVIEW, -1, 0)
        PhotoPicture.Load(SKCurDir & "\" & Node_Id & ".jpg")
        ' The camera closes right after each snap, so a new snap needs cmdCamara again.
        cmdCloseCamara_Click(cmdCloseCamara, e)
    End Sub
    Private Sub cmdphotoclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click
        ' Clearing the photo reloads the default lantalor.jpg from SKCurDir.
        PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
    End Sub

    Private Sub cmdFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        SKOpenFileDialog.FileName = ""
        SKOpenFileDialog.ShowDialog()
        ' Dir returns an empty string for a missing file, so a cancelled dialog or a missing file
        ' both show the default picture.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
        Else
            ' A chosen file is copied to the same Node_Id.jpg path the camera writes, so the photo
            ' sits at one path whichever source is used.
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_Id & ".jpg")
            PhotoPicture.Load(SKCurDir & "\" & Node_Id & ".jpg")
        End If
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub

    ''' <summary>
    ''' The control is late-bound and must expose BackColor. Pattern 1 marks focus with aqua, and
    ''' any other value restores white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Color.Aqua
        Else
            Ctl.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' The control is late-bound and must expose Image. Pattern 1 takes the cmdfocus picture, and
    ''' any other value takes the cmdlostfocus picture.
    ''' </summary>
    Public Sub SKimage(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.image = cmdfocus.Image
        Else
            Str.image = cmdlostfocus.Image
        End If
    End Sub
    ''' <summary>
    ''' Losing focus from CmdAdd resets all seven buttons to the unfocused image.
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
        ' Hover and leave handlers swap only the image of the button that raised the event.
        SKimage(sender, 1)
    End Sub

    Private Sub CmdAdd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseLeave
        SKimage(sender, 0)
    End Sub

    ''' <summary>
    ''' Delete, Edit and Save only move the highlight to their own button here and change no data.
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

    Private Sub cboStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStaff.Enter
        ' Entering cboStaff highlights it with the focus colour.
        BackColorSk(sender, 1)
    End Sub

End Class
