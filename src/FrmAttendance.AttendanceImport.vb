' Copies three tables from a password-protected Access database into the SQL Server database
' behind MainStr, and handles the form's keyboard navigation and grid arithmetic. The click
' handler reads the Access file path and password from SKPARAMCONTROL, opens the shared Con
' connection, and then handles Desg, Dept and Attnd in turn. For each table it first reads the
' source rows into Dt1. It then empties the target table and inserts one built statement per row,
' all through the single transaction held by TrnCmd. The remaining handlers move focus on Enter
' and recompute two grid columns when the selection changes.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    Private Sub cmdAttndImport_Click(sender As System.Object, e As System.EventArgs) Handles cmdAttndImport.Click
        StrStr = ""
        ' A blank path stops the import before any connection is touched. The password read next
        ' is not checked, so an empty one is passed through as is.
        StrStr = SKPARAMCONTROL("ATTENDANCEMDB", "ParamText")
        If Trim(StrStr) = "" Then
            MsgBox("Please Set ATTENDANCEMDB in ParamControl")
            Exit Sub
        End If
        Dim DbName As String
        Dim Dbpassword As String
        DbName = Trim(StrStr)


        StrStr = ""
        StrStr = SKPARAMCONTROL("ATTENDANCEMDBPASSWORD", "ParamText")

        Dbpassword = Trim(StrStr)




        ' An OleDbConnection accepts a new ConnectionString only while it is closed, so any
        ' earlier use of Con is ended first.
        If Con.State <> ConnectionState.Closed Then Con.Close()

        ' The Jet 4.0 provider reads .mdb files, and the database password goes in its own Jet
        ' OLEDB key.
        Con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + DbName + ";Jet OLEDB:Database Password=" + Dbpassword + ";"
        Con.Open()
        ' TrnCmd starts as Nothing so the Catch block can tell whether the transaction was ever
        ' begun.
        Dim TrnCon As New SqlConnection(MainStr), TrnCmd As SqlCommand = Nothing
        Try

        Dt1 = New DataTable
        Ada1 = New OleDb.OleDbDataAdapter("Select * from [Desg] ", Con)
        cmd1 = New OleDb.OleDbCommandBuilder(Ada1)
        Ada1.Fill(Dt1)
        R = 0


        ' This runs after Fill, so the source rows are already in memory before the target table
        ' is cleared. The three tables are emptied and refilled inside one transaction on a
        ' connection of its own; if any statement fails, all are rolled back and keep their rows.
        TrnCon.Open()
        ' The command is bound to the transaction once. Every later truncate and insert reuses it
        ' by changing only CommandText, so all of them fall under the same commit or rollback.
        TrnCmd = New SqlCommand("Truncate Table Desg", TrnCon, TrnCon.BeginTransaction)
        TrnCmd.ExecuteNonQuery()

        Dim FlName, FlValue As String
        While R < Dt1.Rows.Count
            StrStr = ""
            ' Val turns a missing or non-numeric code into 0. For example, Descode 7, Design
            ' Manager and Desflg Y build: insert into Desg(DesCode,Design,Desflg) values
            ' (7,'Manager','Y').
            If Dt1.Rows(R).Item("Descode") IsNot System.DBNull.Value Then StrStr = Val(Dt1.Rows(R).Item("Descode"))

            FlName = "DesCode"
            FlValue = Val(StrStr)

            StrStr = ""
            ' A null text field becomes an empty quoted string. Each single quote is doubled, so
            ' O'Brien is written as 'O''Brien'.
            If Dt1.Rows(R).Item("Design") IsNot System.DBNull.Value Then StrStr = Trim(Dt1.Rows(R).Item("Design"))

            FlName = FlName + ",Design"
            FlValue = FlValue + ",'" + Replace(Trim(StrStr), "'", "''") + "'"

            StrStr = ""
            If Dt1.Rows(R).Item("Desflg") IsNot System.DBNull.Value Then StrStr = Trim(Dt1.Rows(R).Item("Desflg"))

            FlName = FlName + ",Desflg"
            FlValue = FlValue + ",'" + Replace(Trim(StrStr), "'", "''") + "'"

            StrStr = ""
            TrnCmd.CommandText = "insert into Desg(" + FlName + ") values (" + FlValue + ")"
            TrnCmd.ExecuteNonQuery()

            R = R + 1

        End While

        Dt1 = New DataTable
        Ada1 = New OleDb.OleDbDataAdapter("Select * from [Dept] ", Con)
        cmd1 = New OleDb.OleDbCommandBuilder(Ada1)
        Ada1.Fill(Dt1)
        ' R is reset for each table. By the end it holds only the number of Attnd rows.
        R = 0


        TrnCmd.CommandText = "Truncate Table Dept"
        TrnCmd.ExecuteNonQuery()

        While R < Dt1.Rows.Count
            StrStr = ""
            ' Dept rows are built the same way as Desg rows: the numeric Mdept is unquoted, and
            ' DName and Dflag are quoted text with doubled quotes.
            If Dt1.Rows(R).Item("Mdept") IsNot System.DBNull.Value Then StrStr = Val(Dt1.Rows(R).Item("Mdept"))

            FlName = "Mdept"
            FlValue = Val(StrStr)

            StrStr = ""
            If Dt1.Rows(R).Item("DName") IsNot System.DBNull.Value Then StrStr = Trim(Dt1.Rows(R).Item("DName"))

            FlName = FlName + ",DName"
            FlValue = FlValue + ",'" + Replace(Trim(StrStr), "'", "''") + "'"

            StrStr = ""
            If Dt1.Rows(R).Item("Dflag") IsNot System.DBNull.Value Then StrStr = Trim(Dt1.Rows(R).Item("Dflag"))

            FlName = FlName + ",Dflag"
            FlValue = FlValue + ",'" + Replace(Trim(StrStr), "'", "''") + "'"

            StrStr = ""
            TrnCmd.CommandText = "insert into Dept(" + FlName + ") values (" + FlValue + ")"
            TrnCmd.ExecuteNonQuery()

            R = R + 1

        End While

        Dt1 = New DataTable
        ' Only attendance rows whose Adate falls within the picked range are read. The month is
        ' written as its abbreviated name, so cdate cannot swap the day and month. The format
        ' keeps no time part, so both bounds are midnight of the chosen days.
        Ada1 = New OleDb.OleDbDataAdapter("Select * from [Attnd] where Adate between cdate('" + Format(DtpFrDate.Value, "dd/MMM/yyyy") + "') and cdate('" + Format(DtpToDate.Value, "dd/MMM/yyyy") + "') ", Con)
        cmd1 = New OleDb.OleDbCommandBuilder(Ada1)
        Ada1.Fill(Dt1)
        R = 0


        TrnCmd.CommandText = "Truncate Table Attnd"
        TrnCmd.ExecuteNonQuery()

        While R < Dt1.Rows.Count
            StrStr = ""
            If Dt1.Rows(R).Item("Mcode") IsNot System.DBNull.Value Then StrStr = Trim(Dt1.Rows(R).Item("Mcode"))

            FlName = "MCode"
            FlValue = "'" + Replace(Trim(StrStr), "'", "''") + "'"

            StrStr = ""
            ' The date is converted to ISO 8601 text with the invariant culture, and that text is
            ' inserted as a quoted literal.
            If Dt1.Rows(R).Item("Adate") IsNot System.DBNull.Value Then StrStr = CDate(Dt1.Rows(R).Item("Adate")).ToString("yyyy-MM-dd\THH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)

            FlName = FlName + ",Adate"
            FlValue = FlValue + ",'" + Replace(Trim(StrStr), "'", "''") + "'"

            StrStr = ""
            If Dt1.Rows(R).Item("ASLNO") IsNot System.DBNull.Value Then StrStr = Trim(Dt1.Rows(R).Item("ASLNO"))

            FlName = FlName + ",ASLNO"
            ' Numeric columns such as ASLNO, ART_TIME, ART_SHF and ardr are added unquoted through
            ' Val, so a null or blank value is stored as 0.
            FlValue = FlValue & "," & Val(StrStr)

            StrStr = ""
            ' DataRow lookup by column name falls back to a case-insensitive match, so ATIME and
            ' Atime reach the same column.
            If Dt1.Rows(R).Item("ATIME") IsNot System.DBNull.Value Then StrStr = Trim(Dt1.Rows(R).Item("Atime"))

            FlName = FlName + ",Atime"
            FlValue = FlValue + ",'" + Replace(Trim(StrStr), "'", "''") + "'"

            StrStr = ""
            If Dt1.Rows(R).Item("AIFlg") IsNot System.DBNull.Value Then StrStr = Trim(Dt1.Rows(R).Item("AIFlg"))

            FlName = FlName + ",AIFlg"
            FlValue = FlValue + ",'" + Replace(Trim(StrStr), "'", "''") + "'"

            StrStr = ""
            If Dt1.Rows(R).Item("AInOut") IsNot System.DBNull.Value Then StrStr = Trim(Dt1.Rows(R).Item("AInOut"))

            FlName = FlName + ",AInOut"
            FlValue = FlValue + ",'" + Replace(Trim(StrStr), "'", "''") + "'"

            StrStr = ""
            If Dt1.Rows(R).Item("AFLAG") IsNot System.DBNull.Value Then StrStr = Trim(Dt1.Rows(R).Item("AFLAG"))

            FlName = FlName + ",AFLAG"
            FlValue = FlValue + ",'" + Replace(Trim(StrStr), "'", "''") + "'"

            StrStr = ""
            If Dt1.Rows(R).Item("ART_TIME") IsNot System.DBNull.Value Then StrStr = Trim(Dt1.Rows(R).Item("ART_TIME"))

            FlName = FlName + ",ART_TIME"
            FlValue = FlValue & "," & Val(StrStr)

            StrStr = ""
            If Dt1.Rows(R).Item("ART_SHF") IsNot System.DBNull.Value Then StrStr = Trim(Dt1.Rows(R).Item("ART_SHF"))

            FlName = FlName + ",ART_SHF"
            FlValue = FlValue & "," & Val(StrStr)

            StrStr = ""
            If Dt1.Rows(R).Item("SHFLAG") IsNot System.DBNull.Value Then StrStr = Trim(Dt1.Rows(R).Item("SHFLAG"))

            FlName = FlName + ",SHFLAG"
            FlValue = FlValue + ",'" + Replace(Trim(StrStr), "'", "''") + "'"

            StrStr = ""
            If Dt1.Rows(R).Item("ardr") IsNot System.DBNull.Value Then StrStr = Trim(Dt1.Rows(R).Item("ardr"))

            FlName = FlName + ",ardr"
            FlValue = FlValue & "," & Val(StrStr)


            StrStr = ""
            TrnCmd.CommandText = "insert into Attnd(" + FlName + ") values (" + FlValue + ")"
            TrnCmd.ExecuteNonQuery()

            R = R + 1

        End While
        ' Nothing in the three tables is kept until this commit, so an error at any point before
        ' it leaves the earlier contents of all three in place.
        TrnCmd.Transaction.Commit()

        If Con.State <> ConnectionState.Closed Then Con.Close()
        ' The count shown is the number of Attnd rows inserted, not the total across all three
        ' tables.
        MsgBox(R & " Records Transfered")
        ' Leaving from inside Try still runs Finally, which closes TrnCon.
        Exit Sub

        Catch ex As Exception
            ' The error is shown in place of the count, as nothing has been kept.
            If TrnCmd IsNot Nothing Then TrnCmd.Transaction.Rollback()
            MsgBox(ex.Message)
        Finally
            If Con.State <> ConnectionState.Closed Then Con.Close()
            ' TrnCon is closed on every path, whether the import succeeded, failed or never began
            ' a transaction.
            TrnCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves focus from the from-date to the to-date, and then on to ChkNewFormat.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkNewFormat.Focus()
        End If
    End Sub

    Private Sub RadioWork_Enter(sender As Object, e As System.EventArgs) Handles RadioWork.Enter
        ' Both radio buttons call BackColorSk with 1 when they gain focus, and Enter moves focus
        ' to cboStaff.
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioWork_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles RadioWork.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.cboStaff.Focus()
        End If
    End Sub


    Private Sub RadioAbsent_Enter(sender As Object, e As System.EventArgs) Handles RadioAbsent.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioAbsent_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles RadioAbsent.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.cboStaff.Focus()
        End If
    End Sub

    Private Sub C1FlexGrid1_AfterSelChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles C1FlexGrid1.AfterSelChange
        ' The recalculation runs only while ViewShow is True, and it touches only the currently
        ' selected row.
        If ViewShow = False Then Exit Sub
        With Me.C1FlexGrid1
            ' Column 9 is c5 minus (c4 minus c6), plus c7 and c8. Val treats empty cells as 0. For
            ' example, c4=10, c5=8, c6=3, c7=1 and c8=2 give 8-7+1+2 = 4.
            .Item(.Row, 9) = Val(Val(.Item(.Row, 5)) - Val(Val(.Item(.Row, 4)) - Val(.Item(.Row, 6)))) + Val(.Item(.Row, 7)) + Val(.Item(.Row, 8))
            ' Column 13 is c10 plus c11 minus c12. For example, 5, 2 and 1 give 6.
            .Item(.Row, 13) = Val(Val(.Item(.Row, 10)) + Val(.Item(.Row, 11))) - Val(.Item(.Row, 12))


        End With

    End Sub

End Class
