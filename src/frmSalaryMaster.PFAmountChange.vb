' Lets the user set a new PF deduction amount for one or all staff rows in the Msf grid, starting
' from a chosen date. For each row, the latest active SalaryMaster record for that Oper_Code is
' read and then marked deleted. A copy is inserted with the new PFDEDUCT, an adjusted NETAMT and
' the new FromDate. All updates and inserts run on one SqlTransaction. It is committed only if no
' error was raised, and rolled back otherwise.
Imports System.Data.SqlClient

Imports System.Math


Partial Public Class frmSalaryMaster
    Inherits System.Windows.Forms.Form

    Private Sub PFAmtChange()
        Dim PFAMT As Double = 0
        ' Val returns 0 for blank or non-numeric input, so cancelling the input box yields an
        ' amount of 0 rather than stopping.
        PFAMT = Val(InputBox("Enter The PF Amount", ""))
        ' DefaultButton2 makes No the default, so pressing Enter abandons the change before any
        ' date prompt or database work.
        If MsgBox("Are You UpDate PF Amount " & Val(PFAMT), MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim A As Integer
        Dim StrFrom As String = ""
        StrFrom = Now.ToString("dd/MMM/yyyy")
        Do
            ' MsgReturn is cleared before each showing so that closing the dialog without a date
            ' leaves it empty and triggers the re-prompt below.
            MsgReturn = ""
            MsgMessage = "ENTER START DATE"
            MsgTitle = "J.Doe"
            FrmMsgBox.DtpFrDate.Value = Now.ToString("dd/MMM/yyyy")
            MsgShow = "4"
            FrmMsgBox.ShowDialog()
            ' The loop only ends once the dialog hands back a non-blank value, so there is no way
            ' to cancel at this point.
            If Not Trim(MsgReturn) = "" Then Exit Do
            MsgBox("Invalid Date")
        Loop
        StrFrom = Trim(MsgReturn)
        A = 0
        Dim Sqlca As New SqlConnection(MainStr)
        Sqlca.Open()
        Dim TRAN As SqlTransaction
        Dim DR As SqlDataReader
        Dim CMD As New SqlCommand("Select * from sysobjects", Sqlca)
        DR = CMD.ExecuteReader
        ' The probe reader must be closed before BeginTransaction and before CMD is reused,
        ' because the connection cannot run further commands while a reader is open on it.
        If Not DR.IsClosed Then DR.Close()
        TRAN = Sqlca.BeginTransaction
        CMD.Transaction = TRAN
        With Msf
            ' Any runtime error from here jumps to ERRGET, skipping the remaining rows.
            On Error GoTo ERRGET
            Dim i As Integer, J As Integer
            Dim SK As SqlDataReader
            Dim StrSql As String
            i = 0
            J = 0

            ' Yes covers grid rows 1 through Rows.Count - 1, so row 0 is skipped; No limits the
            ' loop to the current row alone.
            If MsgBox("All Staff UpDate PF", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.Yes Then
                i = 1
                J = .Rows.Count - 1
            Else
                i = .Row
                J = .Row
            End If
            For A = i To J
                StrSql = ""
                ' Rows with de = 'Y' are excluded and ordering by Rno descending puts the newest
                ' record first; only that first row is read below.
                StrSql = "Select * From " & MAINDB & ".Dbo.SalaryMaster S with (nolock) where isnull(de,'')<>'Y' "
                StrSql = StrSql & " and oper_code=" & Val(.Item(A, "Oper_Code") & "") & " "
                StrSql = StrSql & "  order by Rno Desc"
                SK = SKDATA(StrSql, TranCon)
                ' A grid row whose operator has no active record is skipped silently.
                If SK.Read Then
                    ' StrColumn and StrInsert are built in step, so each value must be appended in
                    ' the same position as its column name.
                    StrColumn = "Oper_Code,"
                    StrInsert = Val(SK("Oper_Code") & "") & ","
                    StrColumn = StrColumn & "Post,"
                    StrInsert = StrInsert & "'" & Replace(UCase(Trim(SK("Post") & "")), "'", "''") + "',"
                    StrColumn = StrColumn & "DesignationCode,"
                    StrInsert = StrInsert & Val(SK("DesignationCode") & "") & ","
                    StrColumn = StrColumn & "Basic,"
                    StrInsert = StrInsert & Format(Val(SK("Basic") & ""), "0.0") & ","
                    StrColumn = StrColumn & "BankAmt,"
                    StrInsert = StrInsert & Format(Val(SK("BankAmt") & ""), "0.0") & ","
                    StrColumn = StrColumn & "DA,"
                    StrInsert = StrInsert & Format(Val(SK("DA") & ""), "0.00") & ","
                    StrColumn = StrColumn & "HRA,"
                    StrInsert = StrInsert & Format(Val(SK("HRA") & ""), "0.00") & ","
                    StrColumn = StrColumn & "PFDEDUCT,"
                    StrInsert = StrInsert & Format(Val(PFAMT), "0.00") & ","
                    StrColumn = StrColumn & "ESIDEDUCT,"
                    StrInsert = StrInsert & Format(Val(SK("ESIDEDUCT") & ""), "0.00") & ","
                    StrColumn = StrColumn & "OTHERDUDUCT,"
                    StrInsert = StrInsert & Format(Val(SK("OTHERDUDUCT") & ""), "0.00") & ","
                    StrColumn = StrColumn & "PF,"
                    StrInsert = StrInsert & Format(Val(SK("PF") & ""), "0.00") & ","
                    StrColumn = StrColumn & "ESI,"
                    StrInsert = StrInsert & Format(Val(SK("ESI") & ""), "0.00") & ","
                    StrColumn = StrColumn & "OTHERS,"
                    StrInsert = StrInsert & Format(Val(SK("Others") & ""), "0.00") & ","
                    StrColumn = StrColumn & "CONVEYANCE,"
                    StrInsert = StrInsert & Format(Val(SK("CONVEYANCE") & ""), "0.00") & ","
                    StrColumn = StrColumn & "TOTAL,"
                    StrInsert = StrInsert & Format(Val(SK("Total") & ""), "0.00") & ","
                    StrColumn = StrColumn & "NETAMT,"
                    ' NETAMT is shifted by the change in PF deduction. For example, with an old
                    ' NETAMT of 10000 and an old PFDEDUCT of 500, a new amount of 800 gives 10000
                    ' - (800 - 500) = 9700.
                    StrInsert = StrInsert & Format(Val(SK("NETAMT") & "") - (Val(PFAMT) - Val((SK("PFDEDUCT") & ""))), "0.00") & ","
                    StrColumn = StrColumn & "LEAVECL,"
                    StrInsert = StrInsert & Format(Val(SK("LEAVECL") & ""), "0.00") & ","
                    StrColumn = StrColumn & "LEAVESL,"
                    StrInsert = StrInsert & Format(Val(SK("LEAVESL") & ""), "0.00") & ","
                    StrColumn = StrColumn & "LEAVEEL,"
                    StrInsert = StrInsert & Format(Val(SK("LEAVEEL") & ""), "0.00") & ","
                    StrColumn = StrColumn & "LEAVEML,"
                    StrInsert = StrInsert & Format(Val(SK("LEAVEML") & ""), "0.00") & ","
                    StrColumn = StrColumn & "LEAVETAKENCL,"
                    StrInsert = StrInsert & Format(Val(SK("LEAVETAKENCL") & ""), "0.00") & ","
                    StrColumn = StrColumn & "LEAVETAKENSL,"
                    StrInsert = StrInsert & Format(Val(SK("LEAVETAKENSL") & ""), "0.00") & ","
                    StrColumn = StrColumn & "LEAVETAKENEL,"
                    StrInsert = StrInsert & Format(Val(SK("LEAVETAKENEL") & ""), "0.00") & ","
                    StrColumn = StrColumn & "LEAVETAKENML,"
                    StrInsert = StrInsert & Format(Val(SK("LEAVETAKENML") & ""), "0.00") & ","
                    StrColumn = StrColumn & "LEAVEPERMONTH,"
                    StrInsert = StrInsert & Format(Val(SK("LEAVEPERMONTH") & ""), "0.00") & ","
                    StrColumn = StrColumn & "LEAVEBONUSPERDAY,"
                    StrInsert = StrInsert & Format(Val(SK("LEAVEBONUSPERDAY") & ""), "0.00") & ","
                    StrColumn = StrColumn & "Active,"
                    StrInsert = StrInsert & "'Y',"
                    StrColumn = StrColumn & "Fixed,"
                    StrInsert = StrInsert & "'" & Replace(Trim(SK("Fixed") & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "UpStaff,"
                    StrInsert = StrInsert & Val(UpStaff) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    ' The time is built without zero padding, e.g. 9:5:3 for five minutes and
                    ' three seconds past nine.
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "CashPayment,"
                    StrInsert = StrInsert & "'" & Replace(Trim(SK("CashPayment") & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "FromDate,"
                    StrInsert = StrInsert & "'" & Replace(StrFrom, "'", "''") & "',"
                    StrColumn = StrColumn & "ToDate,"
                    StrInsert = StrInsert & "'" & Format(SK("ToDate"), "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "CusCode"
                    StrInsert = StrInsert & Val(Trim(SK("CusCode") & ""))

                    'UpData
                    CMD.CommandText = "Update SalaryMaster set De='Y',DeStaff=" & Val(UpStaff) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where  isnull(de,'')<>'Y' and Oper_Code=" & Val(SK("Oper_Code") & "") & " "
                    ' The old record must be marked deleted before the insert. The new row carries
                    ' de = 'N', so running this afterwards would mark it deleted too.
                    CMD.ExecuteNonQuery()

                    CMD.CommandText = "insert into SalaryMaster(" & StrColumn & ") values (" & StrInsert & ")"
                    ' Both statements run on CMD, which is bound to TRAN, so they stand or fall
                    ' together with every other row's changes.
                    CMD.ExecuteNonQuery()
                End If
            Next


ERRGET:
            If Not Trim(Err.Description) = "" Then
                MsgBox(Err.Description)
                ' Rollback undoes every mark-deleted and insert made so far, including rows
                ' processed before the failing one.
                TRAN.Rollback()
            Else
                TRAN.Commit()
                MsgBox("Salary Master SAVED ", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Doe")
            End If
        End With
        ' The connection is closed only after the commit or rollback has completed.
        Sqlca.Close()
    End Sub
End Class
