' Handles the driver master form's photo capture and licence-entry fields. The two camera buttons
' open a live preview in PhotoPicture1, and the snap buttons save a frame to a file named after
' Node_Id and load it into PhotoPicture or PhotoPictureJewels. The module-level hCap links these
' handlers: each opener replaces it, and closing resets it to 0. The key handlers move focus field
' to field on Enter, skip date pickers whose text box is empty, and validate department,
' designation, gender and attendance codes. HoConChk reopens both head-office connections and
' records the outcome in HoCon.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class FrmDriverMaster
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Handle of the capture window shared by both preview openers, both snap handlers and the
    ''' close handler; 0 means no window is open, which the openers and the close handler test
    ''' before tearing one down.
    ''' </summary>
    Dim hCap As Integer
    ''' <summary>
    ''' Set False at the start of HoConChk and True only after both head-office connections have
    ''' opened.
    ''' </summary>
    Dim HoCon As Boolean

    ''' <summary>
    ''' Must run while a preview opened by CmdJewelCamara is live, since it saves from hCap and then
    ''' closes that window.
    ''' </summary>
    Private Sub CmdJewelSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdJewelSnap.Click
        Dim sk As New PELVONEX.SKWEBCAM
        ' Preview is switched off before the save and back on after it, so the frame is saved from
        ' a stopped preview.
        SendMessage(hCap, WM_CAP_SET_PREVIEW, 0, 0)
        sk.SKWeb(hCap, WM_CAP_FILE_SAVEDIB, 0, SKCurDir & "\Jewel" & Node_Id & ".JPG")
        SendMessage(hCap, WM_CAP_SET_PREVIEW, -1, 0)
        ' Saved with an upper-case extension and loaded with a lower-case one; this works because
        ' Windows file names are case-insensitive.
        PhotoPictureJewels.Load(SKCurDir & "\Jewel" & Node_Id & ".jpg")
        ' Calls the close handler directly so hCap is released and PhotoPicture is shown again,
        ' then the jewel image is made visible over it.
        cmdCloseCamara_Click(cmdCloseCamara, e)
        PhotoPictureJewels.Visible = True
        PhotoPictureJewels.Refresh()
        TxtOper_Name.Focus()
    End Sub
    ''' <summary>
    ''' Same preview setup as cmdCamara, but the preview box sits 144 pixels from the left and the
    ''' jewel picture is hidden instead of the photo.
    ''' </summary>
    Private Sub CmdJewelCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdJewelCamara.Click
        PhotoPictureJewels.Visible = False
        PhotoPicture1.Visible = True
        PhotoPicture1.Width = 625
        PhotoPicture1.Height = 500
        PhotoPicture1.Top = 0
        PhotoPicture1.Left = 144
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        ' If a preview is already open, from either camera button, it is disconnected and its
        ' window sent a closing message before a new one replaces hCap.
        If hCap <> 0 Then SendMessage(hCap, WM_CAP_DISCONNECT, 0, 0) : SendMessage(hCap, &H10, 0, 0)
        ' The capture window is created as a visible child of PhotoPicture1 at the box's 625 by
        ' 500 size, so the preview fills it.
        hCap = capCreateCaptureWindow("Take a Camera Shot", WS_CHILD Or WS_VISIBLE, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32, 0)
        ' A zero handle means creation failed; the box stays visible but shows no preview.
        If hCap <> 0 Then
            SendMessage(hCap, WM_CAP_CONNECT, 0, 0)
            ' The preview rate is in milliseconds, so 66 gives about 15 frames a second.
            SendMessage(hCap, WM_CAP_SET_PREVIEWRATE, 66, 0)
            SendMessage(hCap, WM_CAP_SET_PREVIEW, -1, 0)
        End If
    End Sub

    Private Sub cmdJewelClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdJewelClear.Click
        ' Clearing loads the shared sksun.jpg placeholder rather than emptying the box; the saved
        ' jewel file is not deleted.
        PhotoPictureJewels.Load(SKCurDir & "\sksun.jpg")

    End Sub

    Private Sub TxtLMV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLMV.Leave
        ' Each field calls BackColorSk with 1 on entry and 0 on leave, so the pair toggles the
        ' field's state as focus moves.
        BackColorSk((sender), 0)
    End Sub

    Private Sub TxtLMV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLMV.TextChanged

    End Sub

    Private Sub DtpMCycleWOG_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpMCycleWOG.KeyDown
        ' Enter moves focus through the licence fields in a fixed order: this picker, then
        ' TxtMCycleWG, DtpMCycleWG, TxtLMV, DtpLMV, TxtBatch.
        If e.KeyCode = Keys.Enter Then TxtMCycleWG.Focus()

    End Sub
    Private Sub cmdCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCamara.Click
        PhotoPicture.Visible = False
        PhotoPicture1.Visible = True
        PhotoPicture1.Width = 625
        PhotoPicture1.Height = 500
        PhotoPicture1.Top = 0
        PhotoPicture1.Left = 0
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        If hCap <> 0 Then SendMessage(hCap, WM_CAP_DISCONNECT, 0, 0) : SendMessage(hCap, &H10, 0, 0)
        ' Reuses hCap, so opening this preview ends any jewel preview still running.
        hCap = capCreateCaptureWindow("Take a Camera Shot", WS_CHILD Or WS_VISIBLE, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32, 0)
        If hCap <> 0 Then
            SendMessage(hCap, WM_CAP_CONNECT, 0, 0)
            SendMessage(hCap, WM_CAP_SET_PREVIEWRATE, 66, 0)
            SendMessage(hCap, WM_CAP_SET_PREVIEW, -1, 0)
        End If
    End Sub

    Private Sub cmdCloseCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click
        Dim lRet As Integer
        ' The disconnect is sent before hCap is tested, so it also runs when no window is open.
        lRet = SendMessage(hCap, WM_CAP_DISCONNECT, 0, 0)
        ' hCap is set back to 0 so the openers and later closes do not act on a destroyed window.
        If hCap <> 0 Then SendMessage(hCap, &H10, 0, 0) : hCap = 0
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()

    End Sub

    Private Sub cmdSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSnap.Click
        Dim sk As New PELVONEX.SKWEBCAM
        SendMessage(hCap, WM_CAP_SET_PREVIEW, 0, 0)
        ' The photo file is SKCurDir\<Node_Id>.JPG, the same name cmdFile copies to, so a snap and
        ' a file pick overwrite each other.
        sk.SKWeb(hCap, WM_CAP_FILE_SAVEDIB, 0, SKCurDir & "\" & Node_Id & ".JPG")
        SendMessage(hCap, WM_CAP_SET_PREVIEW, -1, 0)
        PhotoPicture.Load(SKCurDir & "\" & Node_Id & ".jpg")
        ' Closing the preview after loading puts PhotoPicture back on top and hides the capture
        ' box.
        cmdCloseCamara_Click(cmdCloseCamara, e)
        TxtOper_Name.Focus()
    End Sub

    Private Sub cmdphotoclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click
        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
    End Sub

    Private Sub cmdFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        SKOpenFileDialog.ShowDialog()
        ' A blank name or a path that Dir cannot find falls back to the placeholder image; this
        ' covers a cancelled dialog with no earlier choice.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
        Else
            ' The chosen file is copied under the Node_Id name so the photo is always read from
            ' SKCurDir, whatever folder it came from.
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_Id & ".jpg")
            PhotoPicture.Load(SKCurDir & "\" & Node_Id & ".jpg")
        End If
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        TxtOper_Name.Focus()
    End Sub

    Private Sub TxtIDProof_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIDProof.Leave
        BackColorSk((sender), 0)
    End Sub

    Private Sub TxtIDProof_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIDProof.TextChanged

    End Sub

    Private Sub TxtMCycleWOG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCycleWOG.Leave
        BackColorSk((sender), 0)
    End Sub

    Private Sub TxtMCycleWOG_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMCycleWOG.TextChanged

    End Sub

    Private Sub DtpMCycleWOG_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpMCycleWOG.ValueChanged

    End Sub

    Private Sub TxtMCycleWG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCycleWG.Leave
        BackColorSk((sender), 0)
    End Sub

    Private Sub TxtMCycleWG_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMCycleWG.TextChanged

    End Sub

    Private Sub DtpMCycleWG_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpMCycleWG.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLMV.Focus()
        End If
    End Sub

    Private Sub DtpMCycleWG_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpMCycleWG.ValueChanged

    End Sub

    Private Sub DtpLMV_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLMV.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtBatch.Focus()
        End If
    End Sub

    Private Sub DtpLMV_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpLMV.ValueChanged

    End Sub

    Private Sub TxtBatch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBatch.Enter
        BackColorSk((sender), 1)
    End Sub
    Private Sub TxtBatch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBatch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty batch number skips DtpBatch and goes straight to TxtHTV, so a date is only
            ' asked for when a number was entered.
            If Trim(TxtBatch.Text) = "" Then
                TxtHTV.Focus()
                Exit Sub
            Else
                DtpBatch.Focus()
            End If
        End If
    End Sub
    Private Sub TxtBatch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBatch.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub TxtBatch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBatch.TextChanged

    End Sub

    Private Sub DtpBatch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpBatch.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtHTV.Focus()
        End If
    End Sub

    Private Sub DtpBatch_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpBatch.ValueChanged

    End Sub

    Private Sub TxtHTV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHTV.Enter
        BackColorSk((sender), 1)
    End Sub
    Private Sub TxtHTV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHTV.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Likewise an empty TxtHTV skips DtpHTV and jumps to CboBloodGroup.
            If Trim(TxtHTV.Text) = "" Then
                CboBloodGroup.Focus()
                Exit Sub
            Else
                DtpHTV.Focus()
            End If
        End If
    End Sub
    Private Sub TxtHTV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHTV.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub TxtHTV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHTV.TextChanged

    End Sub

    Private Sub DtpHTV_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpHTV.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBloodGroup.Focus()
        End If
    End Sub

    Private Sub DtpHTV_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpHTV.ValueChanged

    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk((sender), 0)
    End Sub

    Private Sub TxtOper_Code_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Code.Enter
        BackColorSk((sender), 1)
    End Sub
    Private Sub TxtOper_Code_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Code.Leave
        BackColorSk((sender), 0)
    End Sub

    Private Sub TxtPictPath_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPictPath.Enter
        BackColorSk((sender), 1)

    End Sub
    Private Sub TxtPictPath_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPictPath.Leave
        BackColorSk((sender), 0)
    End Sub

    Private Sub TxtTempAddress_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTempAddress.Enter
        BackColorSk((sender), 1)

    End Sub
    Private Sub TxtTempAddress_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTempAddress.Leave
        BackColorSk((sender), 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub TxtQualify_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtQualify.TextChanged

    End Sub

    Private Sub DtpJoinDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpJoinDate.ValueChanged

    End Sub

    Private Sub CboDesignation_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesignation.Enter
        BackColorSk((sender), 1)

    End Sub

    Private Sub CboDesignation_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDesignation.KeyDown

        If e.KeyCode = Keys.Enter Then
            Dim vCd As Boolean
            ' The code is read from text after a backtick: for "Driver`12", InStr gives 7, Mid
            ' from 8 gives "12", and Val gives 12, so it passes. With no backtick InStr is 0, the
            ' whole text is read, and Val of a name gives 0, which fails.
            vCd = Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) = 0
            ' On a failed check a message is shown and focus stays on the combo; the designation
            ' is only checked after the department passes.
            If vCd Then MsgBox("Invalid Department") : Exit Sub
            vCd = Val(Trim(Mid(CboDesignation.Text, InStr(Trim(CboDesignation.Text), "`") + 1))) = 0
            If vCd Then MsgBox("Invalid Designation") : Exit Sub
            TxtIDProof.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the list from the Designation table on HeadMainCon, leaving out rows
            ' marked inactive with 'N'.
            CboDesignation = FillComboBox(CboDesignation, "select Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", HeadMainCon, "")
        End If
    End Sub


    Private Sub CboDesignation_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesignation.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub CboDesignation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDesignation.SelectedIndexChanged

    End Sub
    Private Sub TxtOper_Code_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOper_Code.TextChanged

    End Sub
    Private Sub TxtAttnCode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAttnCode.Enter
        BackColorSk((sender), 1)
    End Sub
    Private Sub TxtAttnCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAttnCode.KeyDown
        Dim Ada As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' An empty code skips the duplicate check, so several operators may be left without an
            ' attendance code.
            If Trim(TxtAttnCode.Text) <> "" Then
                ' In mode 1 every non-deleted operator is checked; otherwise the operator being
                ' edited is excluded by Oper_Code, so a record can keep its own code. A blank
                ' TxtOper_Code gives Val 0.
                If EntMode = 1 Then
                    ' Single quotes are doubled so a code containing an apostrophe still forms a
                    ' valid SQL literal.
                    Ada = SKDATA("Select * from Operator where isnull(AttnCode,'')='" & Replace(Trim(TxtAttnCode.Text), "'", "''") & "' and isnull(de,'')<>'Y'", HeadMainCon)
                Else
                    Ada = SKDATA("Select * from Operator where isnull(AttnCode,'')='" & Replace(Trim(TxtAttnCode.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Oper_Code<>" & Val(TxtOper_Code.Text), HeadMainCon)
                End If
                ' On a duplicate the reader is closed before leaving, and focus stays on the
                ' field; the reader is closed on the other path too.
                If Ada.Read = True Then MsgBox("This AttnCode Already Exist") : Ada.Close() : Exit Sub
                Ada.Close()
            End If
            TxtSo.Focus()

        End If
    End Sub
    Private Sub TxtAttnCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAttnCode.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub TxtAttnCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAttnCode.TextChanged

    End Sub

    Private Sub cboGender_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGender.SelectedIndexChanged

    End Sub

    Private Sub cboGender_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGender.Enter
        BackColorSk((sender), 1)
    End Sub

    Private Sub cboGender_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboGender.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank gender stops the Enter chain with a message; otherwise the password box is
            ' cleared before it gets focus.
            If Trim(cboGender.Text) = "" Then MsgBox("Invalid Gender") : Exit Sub
            TxtUser_Pass.Text = ""
            TxtUser_Pass.Focus()
        End If
    End Sub

    Private Sub cboGender_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGender.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub HoConChk()
        On Error GoTo LERR
        HoCon = False
        ' Each connection is closed first because a SqlConnection's ConnectionString can only be
        ' changed while it is closed.
        If (HeadMainCon.State) <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        If (HeadTranCon.State) <> ConnectionState.Closed Then HeadTranCon.Close()
        HeadTranCon.ConnectionString = HeadTranStr
        HeadTranCon.Open()
        ' Reached only if both opens succeed. If HeadTranCon fails, HeadMainCon stays open but
        ' HoCon remains False.
        HoCon = True
        Exit Sub
' Any error shows its description and leaves HoCon False.
LERR:   MsgBox(Err.Description)
    End Sub
End Class
