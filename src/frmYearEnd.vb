Imports System.Data.SqlClient
''' <summary>
''' YEAR END: makes the next financial year's databases (transactions, report and backup, named as
''' consett names them) with the current year's tables, empty, and lists the year in sksunyear so
''' that year selection offers it.
''' </summary>
Public Class frmYearEnd
    Dim NewFrDate, NewToDate As Date

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
    End Sub

    Private Sub frmYearEnd_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        VfrmYearEnd = True
        SkTimer.Enabled = True
        ' Adds one year to each current-year bound. For example, a FrDate of 01/04/2025 gives
        ' 01/04/2026. NewName reads these fields, so it gives the right name only after Load has
        ' run.
        NewFrDate = DateAdd(DateInterval.Year, 1, FrDate)
        NewToDate = DateAdd(DateInterval.Year, 1, ToDate)
        LblYear.Text = "FROM " & Format(FrDate, "dd/MMM/yyyy") & " - " & Format(ToDate, "dd/MMM/yyyy") & "  (" & TRANDB & ")" & vbCrLf & _
                       "TO   " & Format(NewFrDate, "dd/MMM/yyyy") & " - " & Format(NewToDate, "dd/MMM/yyyy") & "  (" & NewName(TRANDB) & ")"
    End Sub

    Private Sub frmYearEnd_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VfrmYearEnd = False
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Ends the whole program with End when MainForm's from-date picker is later than its to-date
    ''' picker.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' The next year's name of database DbName: its last four characters (yy of the from and to
    ''' dates) move on a year, e.g. AB2526 gives AB2627.
    ''' </summary>
    Private Function NewName(ByVal DbName As String) As String
        ' The name must have at least four characters. With fewer, Mid gets a negative length and
        ' raises an error.
        Return Mid(DbName, 1, Len(DbName) - 4) & Format(NewFrDate, "yy") & Format(NewToDate, "yy")
    End Function

    Private Sub CmdYearEnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdYearEnd.Click
        ' DefaultButton2 makes No the default, so pressing Enter cancels.
        If MsgBox("Are You Sure Create " & NewName(TRANDB), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes Then Exit Sub
        Dim Con As New SqlConnection(MastStr)
        Try
            Con.Open()
            Dim Cmd As New SqlCommand("", Con)
            ' Each database is handled the same way and keeps its own prefix under NewName.
            For Each DbName As String In New String() {TRANDB, RepTranDB, BACKDB}
                Dim NewDb As String = NewName(DbName)
                Cmd.CommandText = "Select count(*) from master.dbo.sysdatabases where name=@Name"
                Cmd.Parameters.Clear() : Cmd.Parameters.AddWithValue("@Name", NewDb)
                ' An existing database is reused, not recreated. Running the year end again
                ' therefore only adds what is missing.
                If Val(Cmd.ExecuteScalar()) = 0 Then
                    Cmd.CommandText = "CREATE DATABASE " & NewDb : Cmd.ExecuteNonQuery()
                End If
                Dim Tables As New DataTable
                ' Lists only the user tables (type 'U') that the new database lacks. This lets a
                ' rerun after a failure copy just the remaining tables.
                Cmd.CommandText = "Select name from " & DbName & ".dbo.sysobjects where type='U' and name not in (Select name from " & NewDb & ".dbo.sysobjects where type='U') order by name"
                Tables.Load(Cmd.ExecuteReader())
                For Each Tb As DataRow In Tables.Rows
                    ' WHERE 1=0 copies the column layout with no rows. SELECT INTO does not carry
                    ' indexes or constraints over.
                    Cmd.CommandText = "SELECT * INTO " & NewDb & ".dbo." & Tb("name") & " FROM " & DbName & ".dbo." & Tb("name") & " WHERE 1=0"
                    Cmd.ExecuteNonQuery()
                Next
            Next
            ' Adds at most one sksunyear row per FromDate, so repeated runs do not list the year
            ' twice.
            If Val(MasterRun("Select count(*) from sksunyear where FromDate=@P0", NewFrDate)) = 0 Then
                MasterRun("Insert into sksunyear(FromDate,ToDate,Active) values (@P0,@P1,'Y')", NewFrDate, NewToDate)
            End If
            MsgBox("Year End Finished " & NewName(TRANDB))
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Con.Close()
        End Try
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
