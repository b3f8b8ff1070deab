' Loads a picked staff member's details into the holiday form and saves a holiday entry. Choosing
' a staff entry reads the code after the backtick in the combo text, then fills the photo,
' department, post, type and address list through queries on the shared MainCon connection,
' reusing MainForm's command and reader. The post and type combos feed Save, which validates the
' form, refuses a second holiday of the same type on the same date, confirms by EntMode and
' inserts one HoliDays row in a transaction on its own connection. A timer ends the program once
' MainForm's from date passes its to date.
Imports System.Data.Common
Imports System.Data.SqlClient
Partial Public Class FrmHolidays
    Inherits System.Windows.Forms.Form

    Private Sub cboStaff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStaff.SelectedIndexChanged
        ' The staff code is the number after the backtick: "Ravi `42" gives 42. With no backtick
        ' InStr returns 0, so Mid takes the whole text and Val of a name is 0, which exits before
        ' any query runs.
        If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) = 0 Then Exit Sub
        ' The default photo is loaded first, so it stays shown if the operator row turns out to be
        ' missing.
        PhotoPictureEmp.Load(SKCurDir & "\lantalor.jpg")
        PictPath = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")
        Dim LstAdd As ListView
        Dim Addr As String
        MainForm.StrSql = New SqlClient.SqlCommand("select (select top 1 Department from Department where Departmentcode=M.DepartmentCode) Department,* from Operator M where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & "", MainCon)
        ' State is nonzero when the connection is open, so it is closed first and Open below does
        ' not fail on an already open connection.
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        If MainForm.RSS.Read = False Then
            Exit Sub
        End If
        ' The stored picture is shown only when the column is filled and Dir finds that file under
        ' the OPERPICTPATH folder; otherwise the default photo is loaded again.
        If Not (MainForm.RSS.Item("pictpath") Is DBNull.Value) Then
            PictSavname = MainForm.RSS.Item("pictpath")
            If Dir(Trim(PictPath) & "\" & PictSavname) <> "" Then
                PhotoPictureEmp.Load(Trim(PictPath) & "\" & PictSavname)
            Else
                PhotoPictureEmp.Load(SKCurDir & "\lantalor.jpg")
            End If
        Else
            PhotoPictureEmp.Load(SKCurDir & "\lantalor.jpg")
        End If
        CboDepart.Text = Trim(MainForm.RSS.Item("Department") & "")
        ' The post is found in three steps: the operator's own designation, then the designation
        ' on the newest active SalaryMaster row for the operator's Cuscode, then the whole active
        ' list in name order. Each step takes the first item. Rows with a null Active count as
        ' active.
        cboPost = FillComboBox1(cboPost, "Select top 1 Designation Name,DesignationCode Code from Designation where isnull(Active,'')<>'N' and DesignationCode=(select top 1 DesignationCode from Operator where Oper_Code=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ")", MainCon, "", 1)
        If cboPost.Items.Count > 0 Then
            cboPost.Text = cboPost.Items(0)
        End If
        If cboPost.Items.Count = 0 Then
            cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ")and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' order by UpDated Desc,UpTime desc) order by Designation", MainCon, "", 1)
            If cboPost.Items.Count > 0 Then
                cboPost.Text = cboPost.Items(0)
            Else
                cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
                If cboPost.Items.Count > 0 Then
                    cboPost.Text = cboPost.Items(0)
                End If
            End If
        End If
        Dim drS As SqlDataReader
        ' When a fixed SalaryMaster row exists for this operator, the type combo is preset to the
        ' shift whose code is 6; otherwise the type is left as it was.
        drS = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
        If drS.Read = True Then
            drS.Close()
            CboType = FillComboBox1(CboType, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
            If CboType.Items.Count > 0 Then
                CboType.Text = CboType.Items(0)
            End If
        Else
            drS.Close()
        End If
        ' Builds the address list from the operator's Customer row, one line per non-empty field
        ' in a fixed order.
        MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") ", MainCon)
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        LstAdd = Me.LstAdd
        LstAdd.Items.Clear()
        ' Clear removes columns as well as items, so the single header column is rebuilt for each
        ' row read.
        LstAdd.Clear()
        R = 0
        Do While MainForm.RSS.Read
            ' Clearing inside the loop means that if several rows match, only the last row's
            ' address remains shown.
            LstAdd.Clear()
            LstAdd.Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
            Addr = ""
            Addr = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
            If Not Trim(Addr) = "" Then
                LstAdd.Items.Add(Trim(Addr))
            End If
            Addr = ""
            Addr = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
            If Not Trim(Addr) = "" Then
                LstAdd.Items.Add(Trim(Addr))
            End If
            Addr = ""
            Addr = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
            If Not Trim(Addr) = "" Then
                LstAdd.Items.Add(Trim(Addr))
            End If
            Addr = ""
            Addr = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
            If Not Trim(Addr) = "" Then
                LstAdd.Items.Add(Trim(Addr))
            End If
            Addr = ""
            Addr = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
            If Not Trim(Addr) = "" Then
                LstAdd.Items.Add(Trim(Addr))
            End If
            Addr = ""
            Addr = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))
            If Not Trim(Addr) = "" Then
                LstAdd.Items.Add(Trim(Addr))
            End If
            Addr = ""
            Addr = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
            If Not Trim(Addr) = "" Then
                LstAdd.Items.Add(Trim(Addr))
            End If
            Addr = ""
            ' City and pincode share one line, three spaces apart. "Chennai" with no pincode
            ' becomes "Chennai   ", and Trim reduces it to "Chennai". When both are empty the line
            ' is skipped.
            Addr = IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) & "   " & IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode"))
            If Not Trim(Addr) = "" Then
                LstAdd.Items.Add(Trim(Addr))
            End If
            Addr = ""
            Addr = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
            If Not Trim(Addr) = "" Then
                LstAdd.Items.Add(Trim(Addr))
            End If
            Addr = ""
            Addr = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
            If Not Trim(Addr) = "" Then
                LstAdd.Items.Add(Trim(Addr))
            End If
            Addr = ""
            Addr = IIf(MainForm.RSS.Item("PanNo") & "" = "", "", MainForm.RSS.Item("PanNo"))
            If Not Trim(Addr) = "" Then
                LstAdd.Items.Add(Trim(Addr))
            End If
            Addr = ""
            Addr = IIf(MainForm.RSS.Item("TinNo") & "" = "", "", MainForm.RSS.Item("TinNo"))
            If Not Trim(Addr) = "" Then
                LstAdd.Items.Add(Trim(Addr))
            End If
            R = R + 1

        Loop
        LstAdd = Nothing
        ' For one specific company code the date picker keeps its value; for every other code it
        ' is set to the server's current time from getdate.
        If Not UCase(Trim(compcode)) = "SRR34" Then
            drS = SKDATA("select getdate() Dates from Code", MainCon)
            If drS.Read = True Then
                DtpDate.Value = Format(drS.Item("Dates"), "dd/MMM/yyyy hh:mm tt")

            End If
        End If
    End Sub

    Private Sub cboPost_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPost.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboPost_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboPost.KeyDown
        ' F1 replaces whatever post was found with the full active designation list and selects
        ' its first entry.
        If e.KeyCode = Keys.F1 Then
            cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
            If cboPost.Items.Count > 0 Then
                cboPost.Text = cboPost.Items(0)
            End If
        ElseIf e.KeyCode = Keys.Return Then
            ' Return accepts the post only when a nonzero code follows the backtick, then moves
            ' focus on to the type combo.
            If Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Post")
                Exit Sub
            End If
            CboType.Focus()
        End If
    End Sub

    Private Sub SKTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SKTimer.Tick
        ' The timer is turned off before the message so it cannot fire again while the box is
        ' open; End then stops the whole program.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SKTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order: type filled, remarks filled, nonzero user code, and no existing
    ''' HoliDays row of the same type and date. Only then does it ask for confirmation, and it
    ''' inserts only on Yes.
    ''' </summary>
    Private Sub Save()

        Dim mydata As SqlConnection
        Dim Mdt, MDt1 As SqlDataReader
        Dim OleCmd As SqlClient.SqlCommand
        Dim SqlTran As SqlTransaction
        Dim Choice As String = ""
        upstaff = Val(lblUserCode.Text)
        DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
        ' The check date is set two days before the received date, so day 10 gives day 8.
        DtpChkDate.Value = Format(DateAdd(DateInterval.Day, -2, DtpRecDate.Value), "dd/MMM/yyyy")
        If Trim(CboType.Text) = "" Then
            MsgBox("Invalid Type")
            Exit Sub
        End If
        If Trim(TxtRemarks.Text) = "" Then
            MsgBox("Fill Remarks")
            TxtRemarks.Focus()
            Exit Sub
        End If
        Dim J As Integer
        J = 0
        If Val(upstaff) = 0 Then
            MsgBox("Invalid User")
            Exit Sub
        End If
        MDt1 = SKDATA("Select * from HoliDays where isnull(De,'')<>'Y' and Types='" & Replace(Trim(CboType.Text), "'", "''") & "' and RDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "'", MainCon)
        If MDt1.Read = True Then
            MsgBox("This Holiday Already " & Trim(CboType.Text) & " on This Date " & Format(DtpDate.Value, "dd/MMM/yyyy"))
            Exit Sub
        End If

        ' EntMode 1 asks to add and EntMode 2 asks to edit. Any other mode leaves Choice empty and
        ' ends at "No Record Save".
        If EntMode = 1 Then
            Choice = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        If EntMode = 2 Then
            Choice = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        ' Choice holds the dialog result as text, and Val turns it back into a number to compare
        ' with vbYes.
        If Val(Choice) = vbYes Then
            ' StrColumn and StrInsert grow in step, so the n-th column name must match the n-th
            ' value. Oper_Code is always stored as 0 here.
            StrColumn = "Oper_Code,"
            StrInsert = "0,"

            StrColumn = StrColumn & "Shifts,"
            ' Shifts takes the numeric code after the backtick in the type text, while Types
            ' stores the full text in upper case with quotes doubled.
            StrInsert = StrInsert & "" & Val(Mid(Trim(CboType.Text), InStr(Trim(CboType.Text), "`") + 1)) & ","
            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "Types,"
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboType.Text)), "'", "''") & "',"
            StrColumn = StrColumn & "Nos,"
            StrInsert = StrInsert & "" & Val(TxtDays.Text) & ","
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
            StrColumn = StrColumn & "UpStaff,"
            StrInsert = StrInsert & "" & Val(upstaff) & ","
            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "uptime,"
            ' The time parts are not zero-padded, so 9:05:03 is stored as 9:5:3.
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de"
            StrInsert = StrInsert & "'N'"
            ' Both an error and normal completion reach SaveErr. An empty Err.Description marks
            ' the success path, which commits.
            On Error GoTo SaveErr
            mydata = New SqlConnection(MainStr)
            mydata.Open()
            ' The reader on this command is closed before the same command and connection are
            ' reused for the insert, because an open reader would block the next command.
            OleCmd = New SqlClient.SqlCommand("Select * from sysobjects", mydata)
            Mdt = OleCmd.ExecuteReader
            If Mdt.IsClosed = False Then
                Mdt.Close()
            End If
            SqlTran = mydata.BeginTransaction
            ' The command must be enlisted in the transaction, or the insert fails while a
            ' transaction is pending on its connection.
            OleCmd.Transaction = SqlTran
            OleCmd.CommandText = ("insert into HoliDays(" & StrColumn & ") values (" & StrInsert & ")")
            OleCmd.ExecuteNonQuery()
SaveErr:

            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                SqlTran.Rollback()
            Else
                SqlTran.Commit()
                MsgBox("SAVED ", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "LantaLor Message")
                ' After a commit the add button's handler is run with SKClick, which readies the
                ' form for another entry.
                CmdAdd_Click(CmdAdd, SKClick)

            End If
            ' Only the separate connection opened from MainStr is closed here; MainCon is left as
            ' it is.
            If Not mydata Is Nothing Then mydata.Close()
        Else
            MsgBox("No Record Save")

        End If

    End Sub


End Class
