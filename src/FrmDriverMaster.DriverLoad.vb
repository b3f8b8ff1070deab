' Implements part of a form for keeping operator records: browsing a list, loading one operator
' into the edit fields, and exit and licence-timer handling. CmdView clears the list and refills
' the area, city and category choices through allp. Pressing Enter on a list row reads that
' operator from the Operator table through the shared reader MainForm.RSS. It then fills the text
' fields, licence dates, photo and licence images and the department, designation and branch
' combos, and puts the form in edit mode. Escape hides the list, and the label handlers forward to
' the matching command button handlers.
Imports System.IO

Imports System.Data.SqlClient
Imports System.Object
Partial Public Class FrmDriverMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 2 when a record is loaded from the list; no other value is assigned in this code.
    ''' </summary>
    Dim EntMode As Integer
    ''' <summary>
    ''' Passed to the three areacitycate calls in allp, so it must be set before allp runs; CmdView
    ''' sets it to 1.
    ''' </summary>
    Public g As Short
    ''' <summary>
    ''' Set to 4 by CmdView and to 7 when Enter is pressed on the list.
    ''' </summary>
    Dim ad As Integer
    Dim Ecuscode As Double
    Dim CusCode As Double
    ''' <summary>
    ''' JDate keeps the loaded joining date as dd/MMM/yyyy text, and stays empty when the record has
    ''' no joining date.
    ''' </summary>
    Dim JDate, EndDate As String
    ''' <summary>
    ''' Holds whichever image file name was looked up last; the load routine reuses it for the photo
    ''' and then the licence image.
    ''' </summary>
    Dim PictSavname As String
    Dim SkCon, StrInsert, StrColumn As String
    Dim MAINS As SqlTransaction
    Dim R As Integer

#Region "Common Function"
    ''' <summary>
    ''' Clears the list, then sets ad and g before allp, which reads g.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        cusflx.Clear()
        ad = 4
        g = 1
        allp()
    End Sub
    ''' <summary>
    ''' empt runs first, then the three lists are refilled with g, and focus goes to the name box.
    ''' </summary>
    Private Sub allp()
        empt()
        areacitycate.area1(g)
        areacitycate.city1(g)
        areacitycate.cate(g)
        TxtOper_Name.Focus()
    End Sub

#End Region

    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Both picture boxes are reset to the default image from SKCurDir before any check, so
            ' an earlier operator's images never remain when no record loads.
            PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
            PhotoPictureJewels.Load(SKCurDir & "\lantalor.jpg")
            ' Without a picture folder no images can be resolved, so the form closes instead of
            ' loading.
            If Trim(TxtPictPath.Text) = "" Then
                MsgBox("Operator Picture Path Set in Controls")
                Me.Close()
                Exit Sub
            End If
            ad = 7
            EntMode = 2
            TxtUser_Pass.Text = ""

            JDate = ""
            With cusflx
                ' Nothing is loaded when no row is selected. Rows with an empty name, or whose
                ' column 5 gives a code of 0 or less, are ignored; Val turns non-numeric text
                ' into 0.
                If .SelectedItems.Count > 0 AndAlso (Trim((.SelectedItems.Item(0).SubItems(1).Text)) <> "" And Val(.SelectedItems.Item(0).SubItems(5).Text) > 0) Then

                    Dim pict As String

                    pict = TxtPictPath.Text
                    ' The shared reader is closed before it is replaced, so an open reader is
                    ' never dropped while still attached to the connection.
                    If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                    ' The code comes from column 5 through Val, so a cell of "12" yields the
                    ' filter Oper_code=12.
                    MainForm.RSS = SKDATA("select * from Operator where Oper_code=" & Val(.SelectedItems.Item(0).SubItems(5).Text), HeadMainCon)

                    ' When no row matches, only the earlier resets take effect and the form stays
                    ' out of edit mode.
                    If MainForm.RSS.Read = True Then
                        ' Appending "" turns DBNull into an empty string, which Val then turns
                        ' into 0.
                        CusCode = Val(MainForm.RSS.Item("CusCode") & "")
                        TxtOper_Name.Text = MainForm.RSS.Item("Opername") & ""
                        TxtAttnCode.Text = MainForm.RSS.Item("AttnCode") & ""
                        cboGender.Text = MainForm.RSS.Item("Gender") & ""
                        TxtSo.Text = MainForm.RSS.Item("sof") & ""
                        TxtCo.Text = MainForm.RSS.Item("cof") & ""
                        TxtDoorNo.Text = MainForm.RSS.Item("doorno") & ""
                        TxtAddress1.Text = MainForm.RSS.Item("add1") & ""
                        TxtAddress2.Text = MainForm.RSS.Item("add2") & ""
                        TxtAddress3.Text = MainForm.RSS.Item("add3") & ""
                        CboArea.Text = MainForm.RSS.Item("area") & ""
                        CboCity.Text = MainForm.RSS.Item("city") & ""
                        TxtPincode.Text = MainForm.RSS.Item("pincode") & ""
                        TxtPhone.Text = MainForm.RSS.Item("phone") & ""
                        TxtCellNo.Text = MainForm.RSS.Item("cell") & ""
                        TxtEmail.Text = MainForm.RSS.Item("email") & ""
                        TxtOper_Code.Text = MainForm.RSS.Item("Oper_code")

                        ' The photo is looked up again further down from the same folder, and that
                        ' later load is the one the user sees.
                        If Not MainForm.RSS.Item("pictpath") Is System.DBNull.Value Then
                            PictSavname = MainForm.RSS.Item("pictpath")
                            ' Dir returns an empty string when no normal file of that name exists,
                            ' which selects the default image.
                            If Not Dir(Trim(TxtPictPath.Text) + "\" + PictSavname, FileAttribute.Normal) = "" Then
                                PhotoPicture.Load(Trim(TxtPictPath.Text) + "\" + PictSavname)
                            Else
                                PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                            End If
                        Else
                            PhotoPicture.Load(SKCurDir & "\lantalor.jpg")

                        End If
                        If Not MainForm.RSS.Item("qualy") Is System.DBNull.Value Then
                            TxtQualify.Text = MainForm.RSS.Item("Qualy")
                        End If

                        TxtMCycleWOG.Text = MainForm.RSS.Item("MCWOG") & ""
                        TxtMCycleWG.Text = MainForm.RSS.Item("MCWG") & ""
                        TxtLMV.Text = MainForm.RSS.Item("LMV") & ""
                        TxtBatch.Text = MainForm.RSS.Item("Batch") & ""
                        TxtHTV.Text = MainForm.RSS.Item("HTV") & ""
                        ' Each licence date picker changes only when its licence number is
                        ' non-empty and its date column is neither null nor blank; otherwise the
                        ' picker keeps its previous value.
                        If Trim(TxtMCycleWOG.Text) <> "" Then
                            If Not MainForm.RSS.Item("MCWOGDate") Is System.DBNull.Value Then
                                ' The date is formatted to dd/MMM/yyyy text and then converted
                                ' back to a date by assigning it to the picker.
                                If Trim(MainForm.RSS.Item("MCWOGDate") & "") <> "" Then DtpMCycleWOG.Value = Format(MainForm.RSS.Item("MCWOGDate"), "dd/MMM/yyyy")
                            End If
                        End If
                        If Trim(TxtMCycleWG.Text) <> "" Then
                            If Not MainForm.RSS.Item("MCWGDate") Is System.DBNull.Value Then
                                If Trim(MainForm.RSS.Item("MCWGDate") & "") <> "" Then DtpMCycleWG.Value = Format(MainForm.RSS.Item("MCWGDate"), "dd/MMM/yyyy")
                            End If
                        End If
                        If Trim(TxtLMV.Text) <> "" Then
                            If Not MainForm.RSS.Item("LMVDate") Is System.DBNull.Value Then
                                If Trim(MainForm.RSS.Item("LMVDate") & "") <> "" Then DtpLMV.Value = Format(MainForm.RSS.Item("LMVDate"), "dd/MMM/yyyy")
                            End If
                        End If
                        If Trim(TxtBatch.Text) <> "" Then
                            If Not MainForm.RSS.Item("BatchDate") Is System.DBNull.Value Then
                                If Trim(MainForm.RSS.Item("BatchDate") & "") <> "" Then DtpBatch.Value = Format(MainForm.RSS.Item("BatchDate"), "dd/MMM/yyyy")
                            End If
                        End If
                        If Trim(TxtHTV.Text) <> "" Then
                            If Not MainForm.RSS.Item("HTVDate") Is System.DBNull.Value Then
                                If Trim(MainForm.RSS.Item("HTVDate") & "") <> "" Then DtpHTV.Value = Format(MainForm.RSS.Item("HTVDate"), "dd/MMM/yyyy")
                            End If
                        End If
                        TxtIDProof.Text = MainForm.RSS.Item("IDProof")
                        CboBloodGroup.Text = MainForm.RSS.Item("BloodGroup")
                        If Not MainForm.RSS.Item("introducer") Is System.DBNull.Value Then
                            TxtIntroducer.Text = MainForm.RSS.Item("Introducer")
                        End If

                        If Not MainForm.RSS.Item("Jdate") Is System.DBNull.Value Then
                            If Trim(MainForm.RSS.Item("Jdate") & "") <> "" Then
                                DtpJoinDate.Value = Format(MainForm.RSS.Item("Jdate"), "dd/MMM/yyyy")
                                JDate = Format(MainForm.RSS.Item("Jdate"), "dd/MMM/yyyy")
                            End If
                        End If
                        If Not MainForm.RSS.Item("Bdate") Is System.DBNull.Value Then
                            If Trim(MainForm.RSS.Item("Bdate") & "") <> "" Then DtpBirthDate.Value = Format(MainForm.RSS.Item("Bdate"), "dd/MMM/yyyy")
                        End If
                        ' Retired defaults to the second combo item; the first item is chosen only
                        ' when Retd, trimmed and upper-cased, equals "Y", so "y " also counts, and
                        ' only then is the retirement date read.
                        CboRetd.Text = CboRetd.Items(1)
                        If UCase(Trim(MainForm.RSS.Item("Retd") & "")) = "Y" Then
                            CboRetd.Text = CboRetd.Items(0)
                            If Not MainForm.RSS.Item("Rdate") Is System.DBNull.Value Then
                                If Trim(MainForm.RSS.Item("Rdate") & "") <> "" Then DtpRetdDate.Value = Format(MainForm.RSS.Item("Rdate"), "dd/MMM/yyyy")
                            End If
                        End If
                        PictSavname = Trim(MainForm.RSS.Item("PictPath"))
                        If Not Dir(pict + "\" + PictSavname, FileAttribute.Normal) = "" Then
                            PhotoPicture.Load(pict + "\" + PictSavname)
                        Else
                            PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                        End If
                        ' The licence image uses the same folder as the photo but the LicensePath
                        ' column, and shows in the second picture box.
                        PictSavname = Trim(MainForm.RSS.Item("LicensePath"))
                        If Not Dir(pict + "\" + PictSavname, FileAttribute.Normal) = "" Then
                            PhotoPictureJewels.Load(pict + "\" + PictSavname)
                        Else
                            PhotoPictureJewels.Load(SKCurDir & "\lantalor.jpg")

                        End If


                        ' Keeps the code of the record now on screen.
                        Ecuscode = MainForm.RSS.Item("Oper_code")
                        Dim dep As Double
                        Dim Bran As Double
                        Dim des As Double

                        ' Missing codes become 0 through the same append-and-Val pattern, so each
                        ' combo query can still run.
                        dep = Val(MainForm.RSS.Item("DepartMentCode") & "")
                        Bran = Val(MainForm.RSS.Item("Branch") & "")
                        des = Val(MainForm.RSS.Item("DesignationCode") & "")

                        ' Each combo is refilled with only the row whose code matches the record,
                        ' and then its first item is selected if there is one, so the combos show
                        ' just this operator's values.
                        CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where departmentcode=" & dep & " order by Department", HeadMainCon, "")
                        CboDesignation = FillComboBox(CboDesignation, "select Designation Name,DesignationCode Code from Designation where designationcode=" & des & " order by Designation", HeadMainCon, "")
                        CboBranch = FillComboBox(CboBranch, "select Branch Name,branchCode Code from Branch where Branchcode=" & Bran & " order by Branch", HeadMainCon, "")
                        If CboDesignation.Items.Count > 0 Then CboDesignation.Text = CboDesignation.Items(0)
                        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
                        If CboDepartment.Items.Count > 0 Then CboDepartment.Text = CboDepartment.Items(0)
                        ' Hiding the list and enabling Edit hands control to the edit fields.
                        .Visible = False
                        CmdEdit.Enabled = True
                        EntMode = 2
                        TxtOper_Name.Focus()
                    End If

                End If

            End With
        Else
            ' Escape closes the list without loading anything.
            If e.KeyCode = Keys.Escape Then
                cusflx.Visible = False
                TxtOper_Name.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Ctl is late-bound, so any object with a backcolor property works. Pattern 1 gives aqua and
    ''' any other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Color.Aqua
        Else
            Ctl.backcolor = Color.White
        End If
    End Sub


    ''' <summary>
    ''' The form becomes an MDI child of MainForm, and MainForm is shown so that the child has a
    ''' visible parent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>
    ''' Exit only minimizes the form, so its state survives; the main form's picture is shown again
    ''' and its ViewSet is called.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState() = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' When the main form's from date is later than its to date, the timer stops, a message shows
    ''' and End terminates the whole application at once.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' These label handlers carry no Handles clause here; each calls the matching button handler
    ''' with that button as sender.
    ''' </summary>
    Private Sub lbladd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub lblSave_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub lblview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub lblexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdExit_Click(CmdExit, e)
    End Sub
End Class
