Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmDriverMaster
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents cmdJewelClear As System.Windows.Forms.Button
    Friend WithEvents PhotoPictureJewels As SKPictureBox
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Public WithEvents CmdJewelCamara As System.Windows.Forms.Button
    Public WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents PhotoPicture As SKPictureBox
    Public WithEvents CmdJewelSnap As System.Windows.Forms.Button
    Friend WithEvents PhotoPicture1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents CmdJewelFile As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TxtAttnCode As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents CboDesignation As System.Windows.Forms.ComboBox
    Friend WithEvents cboGender As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label

    ''' <summary>
    ''' Empties the operator's text fields and sets the five licence date pickers to today's date;
    ''' CmdAdd_Click calls it so that a new entry starts blank.
    ''' </summary>
    Private Sub empt()
        TxtOper_Name.Text = Nothing

        TxtSo.Text = Nothing
        TxtCo.Text = Nothing
        TxtDoorNo.Text = Nothing
        TxtAddress1.Text = Nothing
        TxtAddress2.Text = Nothing
        TxtAddress3.Text = Nothing
        TxtPincode.Text = Nothing

        TxtPhone.Text = Nothing
        TxtCellNo.Text = Nothing
        TxtEmail.Text = Nothing
        TxtLMV.Text = ""
        TxtIDProof.Text = ""
        TxtIntroducer.Text = ""
        TxtMCycleWG.Text = ""
        TxtQualify.Text = ""
        TxtMCycleWOG.Text = ""
        TxtMCycleWG.Text = ""
        TxtLMV.Text = ""
        TxtBatch.Text = ""
        TxtHTV.Text = ""
        TxtAttnCode.Text = ""

        DtpMCycleWOG.Value = Now.ToString("dd/MMM/yyyy")
        DtpMCycleWG.Value = Now.ToString("dd/MMM/yyyy")
        DtpLMV.Value = Now.ToString("dd/MMM/yyyy")
        DtpBatch.Value = Now.ToString("dd/MMM/yyyy")
        DtpHTV.Value = Now.ToString("dd/MMM/yyyy")


    End Sub
    ''' <summary>
    ''' Prepares the form for a new operator: it sets EntMode to 1, clears the fields and photos,
    ''' proposes the next operator code and fills the branch, department and designation lists from
    ''' HeadMainCon.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        ' TxtPictPath is filled from the OPERPICTPATH parameter in FrmDriverMaster_Load, so a
        ' blank path closes the form instead of starting an entry.
        If Trim(TxtPictPath.Text) = "" Then
            MsgBox("Operator Picture Path Set in Controls")
            Me.Close()
            Exit Sub
        End If


        CusCode = 0
        ad = 1

        empt()
        ' JDate, EndDate and the password box are reset so that nothing from an earlier entry
        ' carries into the new one.
        JDate = ""
        EndDate = ""
        TxtUser_Pass.Text = ""

        ' Both picture boxes show the sksun.jpg image from SKCurDir until real photos are set.
        PhotoPicture.Load(SKCurDir + "\sksun.jpg")
        PhotoPictureJewels.Load(SKCurDir + "\sksun.jpg")
        ' The new code is the Operator value from the first row of Code plus one; if that value is
        ' NULL or empty, the code becomes 1. For example, a stored 41 gives 42.
        MainForm.StrSql = New SqlCommand("select Operator from Code", HeadMainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        If MainForm.RSS.Read = True Then
            TxtOper_Code.Text = If(MainForm.RSS!Operator & "" = "", 1, MainForm.RSS!Operator + 1)
        End If
        ' If DEFAULTBRANCHCODE evaluates to 0, every active branch is listed by name. Otherwise
        ' that branch gets Rno 1 and the others get Rno 2, so ordering by rno lists it first; for
        ' example, a default of 3 puts branch 3 at the top. A NULL active value counts as active.
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim$(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim$(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim$(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), HeadMainCon, "")
        CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", HeadMainCon, "")
        CboDesignation = FillComboBox(CboDesignation, "select Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", HeadMainCon, "")

        ' CboRetd is refilled with YES and NO, the same two items that FrmDriverMaster_Load adds.
        With CboRetd
            .Items.Clear()
            .Items.Add("YES")
            .Items.Add("NO")
        End With
        TxtOper_Name.Focus()
    End Sub
    ''' <summary>
    ''' Pressing Enter with a non-blank name looks for rows in Operator with that exact name and de
    ''' of 'N'. If one exists, the user is asked to confirm, with No as the default. Yes, or no
    ''' match at all, hides cusflx and moves focus to TxtAttnCode, while No leaves focus on the
    ''' name. The Down key sends focus to the cusflx grid instead.
    ''' </summary>
    Private Sub TxtOper_Name_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Name.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtOper_Name.Text) <> "" Then
                MainForm.rs = New DataTable
                MainForm.StrSql = New SqlCommand("select distinct rno,OperName cusname,doorno,add1,area,city,Oper_Code cuscode from Operator where de='N' and opername =@OperName order by opername", HeadMainCon)
                MainForm.StrSql.Parameters.AddWithValue("@OperName", Trim(TxtOper_Name.Text))
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read = True Then
                    If MsgBox("Customer Name Already Exists Do You Accept", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Arun") = MsgBoxResult.Yes Then
                        cusflx.Visible = False
                        TxtAttnCode.Focus()
                    End If
                Else
                    cusflx.Visible = False
                    TxtAttnCode.Focus()
                End If

            End If
        ElseIf e.KeyCode = Keys.Down Then
            cusflx.Focus()
        End If

    End Sub
    ''' <summary>
    ''' The fixed size and KeyPreview are applied again each time the form is activated, not only
    ''' when it loads.
    ''' </summary>
    Private Sub FrmDriverMaster_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1020
        Me.Height = 685
        KeyPreview = True
    End Sub
    Private Sub FrmDriverMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Width = 1020
        Me.Height = 685
        SkTimer.Enabled = True
        KeyPreview = True
        ' HoConChk sets HoCon. When it is False, the method stops here, so the gender list,
        ' CboRetd and TxtPictPath are left unfilled, and a later Add closes the form.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Exit Sub
        End If
        With cboGender
            .Items.Clear()
            .Items.Add("MALE")
            .Items.Add("FEMALE")
            ' The blank third item lets gender be left empty, while index 0 makes MALE the
            ' default.
            .Items.Add("")

            .Text = .Items.Item(0)

        End With


        With CboRetd
            .Items.Clear()
            .Items.Add("YES")
            .Items.Add("NO")
        End With

        TxtPictPath.Text = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")

    End Sub
    Private Sub TxtUser_Pass_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUser_Pass.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Holds the encoded password that TxtUser_Pass_KeyDown builds one key at a time. It is cleared
    ''' after each Enter.
    ''' </summary>
    Dim strv As String

    ''' <summary>
    ''' Keystrokes are collected in strv in shifted form, not as typed characters. On Enter, that
    ''' encoded string replaces the box text, so ENT matches operpass against the encoded form.
    ''' </summary>
    Private Sub TxtUser_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtUser_Pass.KeyDown
        Dim pas As String
        If e.KeyCode = Keys.Enter Then
            TxtUser_Pass.Text = strv
            ENT()
            strv = Nothing
        ElseIf e.KeyCode = Keys.Back Then
            ' Len returns 0 when strv is Nothing, so a backspace on an empty buffer changes
            ' nothing.
            If Len(strv) > 0 Then strv = strv.Substring(0, Len(strv) - 1)
        ElseIf e.KeyCode > 47 And e.KeyCode < 58 Then
            ' Digit keys are shifted by 186; for example, key code 50 becomes 236 and is passed to
            ' Chr.
            pas = e.KeyCode + 138 + 48
            strv = strv & Chr(CInt(pas))
        Else
            ' Every other key is shifted by 138. For example, key code 65 becomes 203 and uses
            ' Chr, while key code 120 becomes 258, which is above 255 and so uses ChrW.
            pas = e.KeyCode + 138
            If Val(pas) > 255 Then strv = strv & ChrW(CInt(pas)) Else strv = strv & Chr(CInt(pas))
        End If
    End Sub

    ''' <summary>
    ''' Looks for an operator whose operpass equals the encoded text and whose AUser or OperLevel is
    ''' 'Y'. The first match sets upstaff to its Oper_code, or blank if that is NULL, and then calls
    ''' SAVE. Without a match, it shows a message, clears the box and refocuses it.
    ''' </summary>
    Private Sub ENT()
        ' upstaff is cleared first so that a failed attempt never keeps an earlier operator's
        ' code.
        upstaff = ""
        MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@OperPass and (isnull(AUser,'')='Y' or isnull(OperLevel,'')='Y') ", HeadMainCon)
        MainForm.StrSql.Parameters.AddWithValue("@OperPass", Trim(TxtUser_Pass.Text))
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        If MainForm.RSS.Read = True Then
            upstaff = IIf(MainForm.RSS!Oper_code & "" = "", "", MainForm.RSS!Oper_code)
            SAVE()
            Exit Sub
        End If
        MsgBox("Sorry Invalid Password/User ", vbInformation + MsgBoxStyle.MsgBoxSetForeground, "M.Arun")
        TxtUser_Pass.Text = Nothing
        TxtUser_Pass.Focus()
        Exit Sub

    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
    End Sub

End Class
