' Records scheduled work items (work name, category, person, date, time, due date, SMS numbers and
' e-mail) into WorkSchedule and lists saved items in the MsfReport grid, filtered by work,
' category, person and a date range. Entry is keyboard driven: Enter moves from CboWork through
' DtpDate, DtpTime, CboCategory, DtpRemainder and CboPerson to TxtSms and TxtEmail, and Enter on
' TxtEmail validates and saves. F1 on any combo fills it with distinct saved values and opens its
' list. The view fields run from CboVWork through DtpVDate, DtpVToDate and CboVCategory to
' CboVPerson, where Enter runs the query. A save waits on the Lok flag in BControl, then inside
' one transaction flags BControl, takes the next WorkTranID and RefNo, inserts the row and clears
' the flag.
Option Explicit On

Imports System.Data.SqlClient

Public Class FrmWorkSchedule
    Inherits System.Windows.Forms.Form
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    ''' <summary>
    ''' StrColumn and StrInsert are built in step by the save: each column name appended to
    ''' StrColumn has its literal or parameter name appended to StrInsert at the same position.
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Opened on TranCon at L2 of the save, then committed or rolled back at L4; it is rolled back
    ''' only when i = 1, which marks that it was begun.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction

    ''' <summary>
    ''' In the save, 1 selects the add path and 2 the edit path; the save assigns 1 before either is
    ''' tested.
    ''' </summary>
    Dim EntMode As Integer
    ''' <summary>
    ''' EReceiptNo, EYearNo, EBranch and ERefNo are read only by the EntMode 2 path: EReceiptNo
    ''' becomes the saved RN, and all four match the WorkTran and WorkDetails rows that path flags.
    ''' </summary>
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim EBranch As Integer
    Dim ERefNo As Double

    ''' <summary>
    ''' Reapplies the fixed 1024 by 768 size and KeyPreview each time the form is activated, not
    ''' only at load.
    ''' </summary>
    Private Sub FrmWorkSchedule_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Shows MainForm's Picture1 again, sets the global VFrmWorkSchedule to False and lets
    ''' MainForm.ViewSet update the main window.
    ''' </summary>
    Private Sub FrmWorkSchedule_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmWorkSchedule = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmWorkSchedule_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        Cls()
    End Sub

    ''' <summary>
    ''' Ctl is late-bound, so any control with a BackColor works. Pattern 1 marks the focused field
    ''' in aqua, and any other value restores white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Color.Aqua
        Else
            Ctl.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' The timer is stopped before the message box because a modal MsgBox keeps processing messages
    ''' and Tick would otherwise fire again while it is open; End then terminates the whole
    ''' application.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick

        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' Minimises instead of closing, so FormClosed does not run, VFrmWorkSchedule keeps its value
    ''' and the typed field values stay.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click

        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Only moves focus to the first entry field and clears nothing; the save calls it after a
    ''' commit, so the last entry's values remain for the next one.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        CboWork.Focus()
    End Sub

    ''' <summary>
    ''' DtpDate is set from formatted text that is converted back to Date, so it gets today at
    ''' midnight. DtpTime gets the current time. The SMS, e-mail and reminder fields are left
    ''' as they are.
    ''' </summary>
    Private Sub Cls()

        CboWork.Text = ""
        CboCategory.Text = ""
        CboPerson.Text = ""
        DtpDate.Value = Now.ToString("dd/MMM/yyyy")
        ' DtpTime keeps the full current date and time, but the save reads only its Text, combined
        ' with DtpDate's date.
        DtpTime.Value = Now

    End Sub

    Private Sub CboWork_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWork.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboWork_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWork.KeyDown
        ' A blank work name shows a message and focus stays here; the date field is reached only
        ' with a non-blank name.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboWork.Text) = "" Then
                MsgBox("Invalid Work")
                Exit Sub
            Else
                DtpDate.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' The filled combo returned by FillComboBoxNormal is assigned back to the field, and
            ' the query takes distinct WorkName values from rows whose de is not 'Y', with isnull
            ' making NULL count as not 'Y'.
            CboWork = ConSet.FillComboBoxNormal(CboWork, "Select Distinct WorkName Name from WorkSchedule where isnull(de,'')<>'Y' Order by WorkName", TranCon, "")
            ' F4 reaches the focused control, which is still this combo because the key came from
            ' it, so its drop-down opens on the new list.
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboWork_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWork.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboWork_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboWork.SelectedIndexChanged

    End Sub

    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpTime.Focus()
        End If
    End Sub

    Private Sub DtpDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDate.ValueChanged

    End Sub

    Private Sub DtpTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTime.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCategory.Focus()
        End If
    End Sub

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCategory.Text) = "" Then
                MsgBox("Invalid Category")
                Exit Sub
            Else
                ' Enter on the category goes to the reminder date, and Enter there goes on to
                ' CboPerson.
                DtpRemainder.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            CboCategory = ConSet.FillComboBoxNormal(CboCategory, "Select Distinct Category Name from WorkSchedule where isnull(de,'')<>'Y' Order by Category", TranCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboPerson_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPerson.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPerson_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPerson.KeyDown
        ' Category and work are checked again because CboPerson can be reached by mouse; focus
        ' goes back to the first missing field, while a blank person keeps focus here.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboPerson.Text) = "" Then
                MsgBox("Invalid Person")
                Exit Sub
            ElseIf Trim(CboCategory.Text) = "" Then
                MsgBox("Invalid Category")
                CboCategory.Focus()
                Exit Sub
            ElseIf Trim(CboWork.Text) = "" Then
                MsgBox("Invalid Work")
                CboWork.Focus()
                Exit Sub
            Else
                TxtSms.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            CboPerson = ConSet.FillComboBoxNormal(CboPerson, "Select Distinct Person Name from WorkSchedule where isnull(de,'')<>'Y' Order by Person", TranCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboPerson_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPerson.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboPerson_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPerson.SelectedIndexChanged

    End Sub

    Private Sub CboVWork_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVWork.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboVWork_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVWork.KeyDown
        ' No blank check in the view fields: a blank combo simply adds no filter when the query is
        ' built.
        If e.KeyCode = Keys.Enter Then
            DtpVDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboVWork = ConSet.FillComboBoxNormal(CboVWork, "Select Distinct WorkName Name from WorkSchedule where isnull(de,'')<>'Y' Order by WorkName", TranCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboVWork_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVWork.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboVWork_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboVWork.SelectedIndexChanged

    End Sub

    Private Sub DtpVDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpVDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpVToDate.Focus()
        End If
    End Sub

    Private Sub DtpVDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpVDate.ValueChanged

    End Sub

    Private Sub CboVCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboVCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboVPerson.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboVCategory = ConSet.FillComboBoxNormal(CboVCategory, "Select Distinct Category Name from WorkSchedule where isnull(de,'')<>'Y' Order by Category", TranCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboVCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboVPerson_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVPerson.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboVPerson_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVPerson.KeyDown
        ' Enter here runs the view query with whatever filters are filled in; F1 reloads the
        ' person list.
        If e.KeyCode = Keys.Enter Then
            Dim StrSql As String
            ' Style 103 gives the date as dd/mm/yyyy, and style 100 ends in a time such as '
            ' 9:05AM', so Right(...,7) then LTrim gives '9:05AM'.
            StrSql = "select convert(varchar,WorkDate,103) WorkDates,LTrim(Right(CONVERT(VARCHAR(20), WorkTime, 100),7)) Times,WorkName,Category,Person,WorkDate,WorkTime,RecIssNo,WorkID,RefNo,YearControl from WorkSchedule D where isnull(D.De,'')<>'Y' "
            ' Each filter clause is added only when its combo has text, so with all three blank
            ' the query returns every row not flagged de = 'Y' within the date range.
            If Trim(CboVWork.Text) <> "" Then StrSql = StrSql & " and WorkName=@WorkName "
            If Trim(CboVCategory.Text) <> "" Then StrSql = StrSql & " and Category=@Category "
            If Trim(CboVPerson.Text) <> "" Then StrSql = StrSql & " and Person=@Person "
            ' Both range ends are inlined as day/three-letter-month/year text and Between includes
            ' both ends; a WorkDate with a time part after midnight on the last day falls outside.
            StrSql = StrSql & " and WorkDate Between '" & Format(DtpVDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpVToDate.Value, "dd/MMM/yyyy") & "' "
            StrSql = StrSql & " Order By WorkDate,WorkTime,YearControl,RecIssNo,WorkName "

            With MsfReport
                Dim ObjTranCon As New SqlConnection
                ObjTranCon.ConnectionString = ConSet.TranStr
                ObjTranCon.Open()
                Dim ObjTranCommand As New SqlDataAdapter(StrSql, ObjTranCon)
                ' All three parameters are added even when their clause was left out; parameters
                ' that the SQL text does not reference are accepted and have no effect.
                ObjTranCommand.SelectCommand.Parameters.AddWithValue("@WorkName", Trim(CboVWork.Text))
                ObjTranCommand.SelectCommand.Parameters.AddWithValue("@Category", Trim(CboVCategory.Text))
                ObjTranCommand.SelectCommand.Parameters.AddWithValue("@Person", Trim(CboVPerson.Text))
                Dim DS As New DataSet
                ' The table is named with Node_Id added, and the same name is used to fetch it
                ' from the DataSet for binding.
                ObjTranCommand.Fill(DS, "SKWorkS" & Node_Id)
                ObjTranCon.Close()
                .DataSource = Nothing
                .DataSource = DS.Tables("SKWorkS" & Node_Id)

                ' Widths and visibility are set by column position, so reordering the SELECT list
                ' changes which columns are hidden; the six trailing columns are fetched but
                ' hidden.
                .Cols(0).Width = 90
                .Cols(1).Width = 75
                .Cols(2).Width = 300
                .Cols(3).Width = 245
                .Cols(4).Width = 245
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Cols(7).Visible = False
                .Cols(8).Visible = False
                .Cols(9).Visible = False
                .Cols(10).Visible = False

                .Refresh()
                .Focus()
            End With

        ElseIf e.KeyCode = Keys.F1 Then
            CboVPerson = ConSet.FillComboBoxNormal(CboVPerson, "Select Distinct Person Name from WorkSchedule where isnull(de,'')<>'Y' Order by Person", TranCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboVPerson_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVPerson.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    Private Sub DtpVToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpVToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboVCategory.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Only moves focus to the first view field; the query itself runs on Enter in CboVPerson.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        CboVWork.Focus()
    End Sub

    Private Sub DtpRemainder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpRemainder.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboPerson.Focus()
        End If
    End Sub

    Private Sub DtpRemainder_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpRemainder.ValueChanged

    End Sub

    Private Sub TxtSms_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSms.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSms_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSms.KeyDown
        ' The SMS numbers are not validated; Enter just moves on to the e-mail field.
        If e.KeyCode = Keys.Enter Then
            TxtEmail.Focus()
        End If
    End Sub

    Private Sub TxtSms_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSms.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSms_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSms.TextChanged

    End Sub

    Private Sub TxtEmail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmail.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter here performs the save: it re-checks the three required fields, asks for confirmation,
    ''' waits for BControl to be free, then allocates counters and inserts inside TRANS.
    ''' </summary>
    Private Sub TxtEmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmail.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboPerson.Text) = "" Then
                MsgBox("Invalid Person")
                Exit Sub
            ElseIf Trim(CboCategory.Text) = "" Then
                MsgBox("Invalid Category")
                CboCategory.Focus()
                Exit Sub
            ElseIf Trim(CboWork.Text) = "" Then
                MsgBox("Invalid Work")
                CboWork.Focus()
                Exit Sub
            Else

                ' EntMode is set to 1 on every save, so the add prompt and the add branches are
                ' the ones taken here.
                EntMode = 1
                Dim i As Integer
                Dim RN As Long
                Dim RF As Double
                Dim RY As String
                Dim STR As String = ""


                If EntMode = 1 Then
                    ' STR is a String, so MsgBox's result is stored as its numeric text, and the
                    ' vbYes test works by implicit conversion: Yes gives 6, stored as "6", which
                    ' equals vbYes.
                    STR = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                End If
                If EntMode = 2 Then
                    STR = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                End If
                If STR = vbYes Then

                    CmdSave.Enabled = False
                    ' From here any runtime error jumps to L4; a successful save also falls
                    ' through into L4, where an empty Err.Description means commit.
                    On Error GoTo L4
                    Dim Mstrsqlm As New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
L3:
                    ' i = 0 means no transaction is open yet, so an error before L2 must not roll
                    ' back TRANS; Resume L3 also restarts here with i reset.
                    i = 0
                    ' The reader is closed at once because TranCon cannot run another command
                    ' while a reader is open on it.
                    MainForm.RSS = ConSet.SKDATA("select * from bcontrol", TranCon)
                    If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                    MainForm.StrSqlT = New SqlCommand("select * from WorkSchedule where 1=2", TranCon)
                    ' Closes and reopens TranCon through this command's Connection so each attempt
                    ' starts on a freshly opened connection; the 1=2 filter means the query
                    ' touches no rows.
                    If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
                    MainForm.StrSqlT.Connection.Open()
                    MainForm.StrSqlT.ExecuteNonQuery()

                    Dim STM As SqlDataReader
                    Dim Year As String
                    Dim LokCount As Long = 0
                    Dim RetMsg As String


' L1 polls BControl until it finds a row whose Lok is not 'Y'. Another save sets Lok='Y' while it
' holds the counters, so this loop waits for it. LokCount is never reset, so once it reaches 1000,
' every further busy read asks the user again.
L1:                 STM = ConSet.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                    If STM.Read = True Then

                        ' RF and Year read here are not what gets saved; RF is reset and reread
                        ' inside TRANS at L2, so this read only confirms that a free row exists.
                        If Not STM("RefNo") Is DBNull.Value Then
                            RF = STM("RefNo")
                        End If

                        ' Appending "" turns a DBNull YearControl into an empty string before the
                        ' comparison, so a NULL yields "".
                        Year = IIf(STM("YearControl") & "" = "", "", STM("YearControl"))

                        If Not STM.IsClosed Then
                            STM.Close()
                        End If
                        GoTo L2
                    Else
                        If Not STM.IsClosed Then
                            STM.Close()
                        End If
                        LokCount = LokCount + 1
                        If LokCount >= 1000 Then
                            RetMsg = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                            If RetMsg <> vbYes Then
                                MsgBox("Sorry this Record Not Save")
                                Exit Sub
                            End If
                        End If
                        ' Polling repeats straight away with no delay between reads.
                        GoTo L1
                    End If

L2:

                    ' From here i = 1, so an error now makes L4 roll back TRANS.
                    TRANS = TranCon.BeginTransaction
                    i = 1
                    If Mstrsqlm.Connection.State <> ConnectionState.Closed Then Mstrsqlm.Connection.Close()
                    ' The BControl row is locked inside TRANS before the counters are read, and
                    ' the counters are read as part of TRANS, so a second save waits here until
                    ' the first commits.
                    Mstrsqlm = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
                    Mstrsqlm.Connection.Open()
                    Mstrsqlm.ExecuteNonQuery()
                    ' The update has no WHERE clause, so Lok is set on every BControl row, and it
                    ' is done inside TRANS, so a rollback restores the old Lok value as well.
                    Dim lockCmd As New SqlCommand("Update Bcontrol set Lok='Y'", TranCon, TRANS)
                    lockCmd.ExecuteNonQuery()
                    lockCmd.CommandText = "Select * from BControl"
                    MainForm.RSS = lockCmd.ExecuteReader
                    ' Defaults ensure that a missing BControl row or NULL columns give RN 0, RF 0
                    ' and RY "".
                    RN = 0
                    RF = 0
                    RY = ""
                    If MainForm.RSS.Read = True Then
                        If MainForm.RSS("WorkTranID") Is DBNull.Value = False Then
                            RN = MainForm.RSS("WorkTranID")
                        End If

                        If MainForm.RSS("RefNo") Is DBNull.Value = False Then
                            ' RefNo is advanced here for both paths, while WorkTranID is advanced
                            ' only in the add branch: stored WorkTranID 17 and RefNo 41 give RN 18
                            ' and RF 42 for a new entry.
                            RF = MainForm.RSS("RefNo") + 1
                        End If

                        RY = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
                    End If
                    ' The reader must be closed before StrSqlT runs further commands on TranCon.
                    If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

                    'TRANDB UPDATE
                    MainForm.StrSqlT = New SqlCommand("select * from WorkTran where 1=2", TranCon)
                    ' Every later statement in the save runs through this command, so all of them
                    ' belong to TRANS; the command is recreated on each attempt, so a retry
                    ' through Resume L3 does not add the same parameter names twice.
                    MainForm.StrSqlT.Transaction = TRANS

                    ' The edit path keeps the earlier ID, stores only the advanced RefNo, and sets
                    ' de = 'Y' with user, date and time on the WorkTran and WorkDetails rows whose
                    ' keys and date match.
                    If EntMode = 2 Then
                        RN = EReceiptNo


                        MainForm.StrSqlT.CommandText = "Update Bcontrol set lok='Y',RefNo=" & RF
                        MainForm.StrSqlT.ExecuteNonQuery()

                        MainForm.StrSqlT.CommandText = "Update WorkTran set de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TranID=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo) & " and Trandate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and Branch=" & Val(EBranch)
                        MainForm.StrSqlT.ExecuteNonQuery()

                        MainForm.StrSqlT.CommandText = "Update WorkDetails set de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TranID=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo) & " and Trandate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and Branch=" & Val(EBranch)
                        MainForm.StrSqlT.ExecuteNonQuery()


                    Else
                        ' The add path takes the next ID after the stored WorkTranID and writes
                        ' both counters back while keeping Lok = 'Y' until the insert is done.
                        RN = RN + 1

                        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',WorkTranID=" & RN & ",RefNo=" & RF
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If

                    'INSERT PART
                    StrColumn = "WorkDate,"
                    ' Dates are inlined as day/three-letter-month/year text, while the free-text
                    ' fields go in as parameters added to StrSqlT.
                    StrInsert = "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "DueDate,"
                    StrInsert = StrInsert & "'" & Format(DtpRemainder.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "WorkTime,"
                    ' When DtpTime is checked, WorkTime is DtpDate's date plus the picker's
                    ' displayed time text; otherwise it is the date alone, which is midnight.
                    If DtpTime.Checked = True Then
                        StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & " " & Trim(DtpTime.Text) & "',"
                    Else
                        StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "SMSNoS,"
                    StrInsert = StrInsert & "@SMSNoS,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@SMSNoS", Trim(TxtSms.Text))
                    StrColumn = StrColumn & "EmailIDS,"
                    StrInsert = StrInsert & "@EmailIDS,"
                    ' The e-mail is stored in lower case, while work, category and person are
                    ' stored in upper case, and the F1 lists read back those upper-case values.
                    MainForm.StrSqlT.Parameters.AddWithValue("@EmailIDS", LCase(Trim(TxtEmail.Text)))

                    StrColumn = StrColumn & "WorkID,"
                    ' WorkID joins the number and the year code with a hyphen: RN 18 gives "18-"
                    ' followed by RY.
                    StrInsert = StrInsert & "'" & Val(RN) & "-" & RY & "',"

                    StrColumn = StrColumn & "WorkName,"
                    StrInsert = StrInsert & "@WorkName,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@WorkName", UCase(Trim(CboWork.Text)))
                    StrColumn = StrColumn & "Category,"
                    StrInsert = StrInsert & "@Category,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@Category", UCase(Trim(CboCategory.Text)))

                    StrColumn = StrColumn & "Person,"
                    StrInsert = StrInsert & "@Person,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@Person", UCase(Trim(CboPerson.Text)))


                    StrColumn = StrColumn & "RefNo,"
                    ' RF and RN are inlined as bare numbers, so RefNo and RecIssNo always carry
                    ' the values just written to BControl.
                    StrInsert = StrInsert & RF & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RN & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & RY & "',"

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Trim(Node_Id) & "',"

                    StrColumn = StrColumn & "UpStaff,"
                    StrInsert = StrInsert & Val(UserCode) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "uptime,"
                    ' Hour, minute and second are joined without zero padding, so 9:05:07 is
                    ' stored as "9:5:7".
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "edi,"
                    ' edi is 'Y' only on the edit path; every new row gets de = 'N', so it appears
                    ' in the F1 lists and the view.
                    If EntMode = 2 Then
                        StrInsert = StrInsert & "'Y',"
                    Else
                        StrInsert = StrInsert & "'N',"
                    End If

                    StrColumn = StrColumn & "de"
                    StrInsert = StrInsert & "'N'"

                    MainForm.StrSqlT.CommandText = "insert into WorkSchedule(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' Lok is cleared inside TRANS, so other sessions see the release only once the
                    ' commit at L4 succeeds.
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
                    MainForm.StrSqlT.ExecuteNonQuery()
L4:

                    If Trim(Err.Description) <> "" Then
                        If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            Err.Description = ""
                            ' On Yes, any open transaction is rolled back and Resume L3 starts
                            ' over, polling BControl and allocating fresh counters.
                            If i = 1 Then TRANS.Rollback()
                            Err.Description = ""
                            Resume L3
                        Else
                            Err.Description = ""
                            ' On No, the transaction is rolled back, which also undoes the Lok =
                            ' 'Y' set inside it, and nothing is saved.
                            If i = 1 Then TRANS.Rollback()
                        End If
                    Else
                        TRANS.Commit()
                        ' Only the number part of the ID is shown, without the year suffix stored
                        ' in WorkID.
                        MsgBox("WORK ID : " & RN, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")

                        ' The entry is already committed, so a failure writing Print.txt is passed over
                        ' and FileClose still runs.
                        On Error Resume Next
                        ' Print.txt in SKCurDir is overwritten on every save with five lines whose
                        ' labels are padded to twelve characters before the colon, for example
                        ' "RefNo" plus seven spaces.
                        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                        PrintLine(1, "RefNo" & Space(7) & ":" & Val(RF))
                        PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RN))
                        PrintLine(1, "BillType" & Space(4) & ":J")
                        PrintLine(1, "YearControl" & Space(1) & ":" & Trim(RY))
                        PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpDate.Value, "dd/MMM/yyyy"))
                        FileClose(1)

                        ' SKClick is passed as the event arguments, and the call only returns
                        ' focus to CboWork for the next entry.
                        CmdAdd_Click(CmdAdd, SKClick)

                    End If
                Else
                    ' Answering No at the confirmation leaves the database untouched and moves
                    ' focus to CmdSave.
                    MsgBox("No Record Save")
                    CmdSave.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TxtEmail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmail.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEmail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmail.TextChanged

    End Sub

End Class
