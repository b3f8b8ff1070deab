' Copies every row of the MATTD table in an Access database into the SQL Server table Mattd,
' replacing what Mattd held before. The button handler gets the database path and password through
' SKPARAMCONTROL, loads the whole source table into memory over the OLE DB connection Con, and
' then works on a second SQL Server connection. There it truncates Mattd and inserts one row per
' source row, all inside one transaction. Each insert is built as text from a fixed list of
' columns, with text values quoted and numeric values passed through Val. The count of copied rows
' is shown only after the commit succeeds.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports system.Data.OleDb
Imports C1.Win.C1FlexGrid

Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    Private Sub cmdMattdImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMattdImport.Click

        StrStr = ""
        StrStr = SKPARAMCONTROL("ATTENDANCEMDB", "ParamText")
        ' An empty path stops the import before either connection is touched, so Mattd keeps its
        ' rows.
        If Trim(StrStr) = "" Then MsgBox("Please Set ATTENDANCEMDB in ParamControl") : Exit Sub
        Dim MdbPath As String = (Trim(StrStr))
        StrStr = ""
        StrStr = SKPARAMCONTROL("ATTENDANCEMDBPASSWORD", "ParamText")
        ' The password may be empty. The connection string then carries an empty password, which
        ' suits a database that has none.
        Dim StrPass As String = (Trim(StrStr))

        ' Con is not local, so it may still be open from earlier use. ConnectionState.Closed is 0,
        ' so any other state counts as true here and the connection is closed before its string is
        ' replaced.
        If Con.State Then
            Con.Close()
        End If
        Con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MdbPath & ";Jet OLEDB:Database Password=" & StrPass & ";"
        Con.Open()
        ' TrnCmd stays Nothing until the transaction has begun. The Catch block relies on this to
        ' skip the rollback when the failure happens before that point.
        Dim TrnCon As New SqlConnection(MainStr), TrnCmd As SqlCommand = Nothing
        Try
        Dt1 = New DataTable
        Ada1 = New OleDbDataAdapter("Select * from [MATTD] ", Con)
        cmd1 = New OleDbCommandBuilder(Ada1)
        ' The whole source table is read into memory before Mattd is emptied. A failure while
        ' reading the Access file therefore leaves the target unchanged.
        Ada1.Fill(Dt1)

        Dim strf As String
        Dim strv As String
        ' R is both the index of the source row being copied and the count reported at the end. It
        ' is reset because it is not local to this method.
        R = 0
        ' From here on the target is emptied and refilled inside one transaction on a connection of
        ' its own; if any statement fails, it is rolled back and Mattd keeps its old rows.
        TrnCon.Open()
        ' The transaction is passed to the command because a SqlCommand on a connection with a
        ' pending local transaction must carry that transaction, or it throws. Every later insert
        ' reuses this command and so joins the same transaction.
        TrnCmd = New SqlCommand("Truncate Table Mattd", TrnCon, TrnCon.BeginTransaction)
        TrnCmd.ExecuteNonQuery()
        ' If the source is empty, no rows are inserted, the truncate is still committed, and Mattd
        ' ends up empty with a count of 0.
        While R < Dt1.Rows.Count
            StrStr = ""
            ' A DBNull value leaves StrStr empty, so null text columns arrive as '' and null
            ' numeric columns arrive as 0, never as NULL. Every column read here must exist in
            ' MATTD; otherwise the lookup throws and the whole import rolls back.
            If Not Dt1.Rows(R)("Mcode") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("Mcode"))
            ' strf and strv grow in step, one column name and one value at each step, so their
            ' orders must always match. Quotes are doubled, so " A'B " becomes 'A''B'.
            strf = "MCode" : strv = "'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("MName") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("MName"))
            strf = strf & ",MName" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("MDept") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("MDept"))
            ' Val reads the leading number and stops at the first character it cannot use. For
            ' example, "12A" gives 12 and "" gives 0, so a bad numeric value is stored as a number
            ' rather than causing a failure.
            strf = strf & ",MDept" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("MDesg") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("MDesg"))
            strf = strf & ",MDesg" : strv = strv & "," & Val(StrStr)

            StrStr = ""
            If Not Dt1.Rows(R)("Empcd") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("Empcd"))
            ' Empcd is quoted as text, unlike the numeric codes around it, so any leading zeros
            ' are kept.
            strf = strf & ",Empcd" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("MGRADE") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("MGRADE"))
            strf = strf & ",MGRADE" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("MDIVI") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("MDIVI"))
            strf = strf & ",MDIVI" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("shift_no") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("shift_no"))
            strf = strf & ",shift_no" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("MATT_FLG") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("MATT_FLG"))
            strf = strf & ",MATT_FLG" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("MATT_ANY") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("MATT_ANY"))
            strf = strf & ",MATT_ANY" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("MATT_TIM") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("MATT_TIM"))
            strf = strf & ",MATT_TIM" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("MWEEK_OFF") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("MWEEK_OFF"))
            strf = strf & ",MWEEK_OFF" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("DOCNO") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("DOCNO"))
            strf = strf & ",DOCNO" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("RESIGNED") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("RESIGNED"))
            strf = strf & ",RESIGNED" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"

            StrStr = ""
            If Not Dt1.Rows(R)("EUNIT") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EUNIT"))
            strf = strf & ",EUNIT" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("ETYPE") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("ETYPE"))
            strf = strf & ",ETYPE" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("EBANK") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EBANK"))
            strf = strf & ",EBANK" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("EPAYT") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EPAYT"))
            strf = strf & ",EPAYT" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("EPFIND") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EPFIND"))
            strf = strf & ",EPFIND" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("EPFNO") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EPFNO"))
            strf = strf & ",EPFNO" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("EESINO") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EESINO"))
            strf = strf & ",EESINO" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("EEPFPER") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EEPFPER"))
            strf = strf & ",EEPFPER" : strv = strv & "," & Val(StrStr)
                StrStr = ""
            If Not Dt1.Rows(R)("EBLGRP") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EBLGRP"))
            strf = strf & ",EBLGRP" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("ESEX") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("ESEX"))
            strf = strf & ",ESEX" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("EMART") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EMART"))
            strf = strf & ",EMART" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("EUNION") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EUNION"))
            strf = strf & ",EUNION" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"

            StrStr = ""
            ' A non-string source value, such as a date, is turned into text by Trim's string
            ' conversion. SQL Server receives that text inside quotes and must interpret it.
            If Not Dt1.Rows(R)("EBIRTH") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EBIRTH"))
            strf = strf & ",EBIRTH" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("EJOIN") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EJOIN"))
            strf = strf & ",EJOIN" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("ECONFIRM") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("ECONFIRM"))
            strf = strf & ",ECONFIRM" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"

            StrStr = ""
            If Not Dt1.Rows(R)("ERESGDT") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("ERESGDT"))
            strf = strf & ",ERESGDT" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("EHRAPER") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EHRAPER"))
            strf = strf & ",EHRAPER" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("EHRACEL") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EHRACEL"))
            strf = strf & ",EHRACEL" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("EHRDPER") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EHRDPER"))
            strf = strf & ",EHRDPER" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("EESIFLG") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EESIFLG"))
            strf = strf & ",EESIFLG" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("F_NAME") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("F_NAME"))
            strf = strf & ",F_NAME" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("EOTY_N") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EOTY_N"))
            strf = strf & ",EOTY_N" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("ESHFGY_N") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("ESHFGY_N"))
            strf = strf & ",ESHFGY_N" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"


            StrStr = ""
            If Not Dt1.Rows(R)("MSECT") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("MSECT"))
            strf = strf & ",MSECT" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("EADD1") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EADD1"))
            strf = strf & ",EADD1" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("EEDUQFY") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EEDUQFY"))
            strf = strf & ",EEDUQFY" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("ECHIDMA") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("ECHIDMA"))
            strf = strf & ",ECHIDMA" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("ECHIDFE") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("ECHIDFE"))
            strf = strf & ",ECHIDFE" : strv = strv & "," & Val(StrStr)

            StrStr = ""
            If Not Dt1.Rows(R)("ESPLTRN") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("ESPLTRN"))
            strf = strf & ",ESPLTRN" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("ECATE") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("ECATE"))
            strf = strf & ",ECATE" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("EAGE") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("EAGE"))
            strf = strf & ",EAGE" : strv = strv & "," & Val(StrStr)

            StrStr = ""
            If Not Dt1.Rows(R)("RetDate") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("RetDate"))
            ' RetDate follows the same rule as the other dates: a null value is sent as '' rather
            ' than as NULL.
            strf = strf & ",RetDate" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"

            StrStr = ""
            If Not Dt1.Rows(R)("Eptax") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("Eptax"))
            strf = strf & ",Eptax" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("Econv") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("Econv"))
            strf = strf & ",Econv" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"

            StrStr = ""
            If Not Dt1.Rows(R)("Btype") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("Btype"))
            strf = strf & ",Btype" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("Bper1") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("Bper1"))
            strf = strf & ",Bper1" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("Bper2") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("Bper2"))
            strf = strf & ",Bper2" : strv = strv & "," & Val(StrStr)
            StrStr = ""
            If Not Dt1.Rows(R)("add1") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("add1"))
            strf = strf & ",add1" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("add2") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("add2"))
            strf = strf & ",add2" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("Add3") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("Add3"))
            strf = strf & ",Add3" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("PAdd1") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("PAdd1"))
            strf = strf & ",PAdd1" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("PAdd2") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("PAdd2"))
            strf = strf & ",PAdd2" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            StrStr = ""
            If Not Dt1.Rows(R)("PAdd3") Is DBNull.Value Then StrStr = Trim(Dt1.Rows(R)("PAdd3"))
            strf = strf & ",PAdd3" : strv = strv & ",'" & Replace(Trim(StrStr), "'", "''") & "'"
            ' Clearing StrStr here leaves it empty after the last column. It is also reset at the
            ' top of the next row, so no value carries over.
            StrStr = ""

            ' The statement looks like insert into Mattd(MCode,MName,...) values ('A',...,12,...).
            ' Its column list is the same for every row.
            TrnCmd.CommandText = "insert into Mattd(" & strf & ") values (" & strv & ")"
            TrnCmd.ExecuteNonQuery()
            ' R advances only after its insert has succeeded. After the commit it equals the
            ' number of source rows.
            R = R + 1
        End While
        ' Nothing written to Mattd becomes visible to other sessions until this commit, so the
        ' truncate and all inserts take effect together.
        TrnCmd.Transaction.Commit()
        Catch ex As Exception
        ' The error is shown in place of the count, as nothing has been kept.
        If TrnCmd IsNot Nothing Then TrnCmd.Transaction.Rollback()
        MsgBox(ex.Message)
        ' Exit Sub skips the count message, but the Finally block still runs first and closes both
        ' connections.
        Exit Sub
        Finally
        ' The source connection is closed after the last insert, because Con stays in use
        ' until the loop ends, or as soon as any step before that throws.
        If Con.State Then Con.Close()
        ' TrnCon is closed on both success and failure. After a rollback, no transaction is left
        ' open on it.
        TrnCon.Close()
        End Try
        ' This is reached only on success, because the Catch block exits the method.
        MsgBox(R & " Records Transfered")
    End Sub

End Class
