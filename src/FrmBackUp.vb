' Lists the server's databases in a checked list view, showing each one's connected hosts, data
' and log file sizes and log usage, and backs up the checked ones to a folder, with an optional
' copy to a second folder. Fill_grid and Fill_grid1 build the rows from the master catalogs. Every
' button and key handler then reads its target databases back from those rows by the name held in
' SubItems(0). A backup run first empties each checked log, then writes a delete batch and a
' backup file per database, then copies the files, stamping the database's BackUpDataBases row
' through SKCREATE at each stage. The U key rewrites the Active flags in that table, and those
' flags decide which databases Fill_grid lists next time.
Imports System.Data.SqlClient
Imports System.Management
Imports Microsoft.SqlServer.Management.Smo
Partial Public Class FrmBackUp
    Inherits System.Windows.Forms.Form
    Dim adfun As Int16
    Dim chk As Boolean
    Dim StrData As String
    Dim SKCount As Integer
    Public g As Int16
    ''' <summary>
    ''' r counts the rows added by Fill_grid or Fill_grid1. It indexes the row being filled, and a
    ''' final value of 0 triggers the no-database message.
    ''' </summary>
    Dim r As Integer = 0, CUSNO As Int16
    Dim ad As Integer
    Dim SkCon, StrInsert, StrColumn, PStrInsert, PStrColumn As String
    Dim TmpMainDB As String = "", TmpTranDB As String = "", TmpBackDb As String = "", TmpCompCode As String = ""

    Dim edno, cuscode, Ecuscode As Double

    ''' <summary>
    ''' Rs holds the lookup reader the U key handler uses to choose between updating and inserting a
    ''' BackUpDataBases row.
    ''' </summary>
    Dim Rs As SqlDataReader
    Dim cmd1 As New SqlCommandBuilder
    Dim ada1 As New SqlDataAdapter
    ''' <summary>
    ''' rs1, together with ada1 and cmd1 above, is replaced by cmdTempFileClear with the list of
    ''' databases it rebuilds.
    ''' </summary>
    Public rs1 As New DataTable
    ''' <summary>
    ''' Rebuilds CboDatabase from nothing: picks the databases to list, adds one checked row per
    ''' database, then fills each row's users, sizes and log usage with further catalog queries on a
    ''' private master connection.
    ''' </summary>
    Private Sub Fill_grid()

        Dim I, j, slno, LogCount As Integer
        Dim Counti As Double
        Dim CQuery As SqlDataReader
        Dim CQuery1 As SqlDataReader
        Dim StrData As String
        Dim SqlCon As New SqlConnection()
        SqlCon.ConnectionString = MastStr
        SqlCon.Open()
        ' Switches SqlCon to master so the unqualified SYSDATABASES, sysprocesses and DBCC queries
        ' below run against the server-wide catalogs.
        CQuery1 = SKDATA("Use Master", SqlCon)
        ' If BackUpDataBases holds at least one row whose Active is not 'N' (NULL counts as
        ' active), only those names are listed; otherwise every database whose name starts with
        ' compcode is listed.
        CQuery1 = SKDATA("Select * from BackUpDataBases where isnull(Active,'')<>'N' Order By DataBaseName", MainCon)
        If CQuery1.Read = True Then
            ' The COLLATE clause makes the catalog names comparable with names stored in the
            ' MAINDB table when the two databases use different collations.
            CQuery1 = SKDATA("SELECT * FROM SYSDATABASES WHERE name COLLATE SQL_Latin1_General_CP1_CI_AS in(Select DataBaseName from " & MAINDB & ".Dbo.BackUpDataBases where isnull(Active,'')<>'N') Order By name", SqlCon)
        Else
            CQuery1 = SKDATA("SELECT * FROM SYSDATABASES WHERE name like '" & Trim(compcode) & "%' Order By name", SqlCon)
        End If

        r = 0
        With Me.CboDatabase
            .Items.Clear()
            ' Clear removes the columns as well as the items, which is why the full column set is
            ' re-added on every call.
            .Clear()

            .Columns.Add("DESCRIPTION", 125, HorizontalAlignment.Left)
            .Columns.Add("STATUS", 75, HorizontalAlignment.Right)
            .Columns.Add("USERS", 50, HorizontalAlignment.Right)
            .Columns.Add("MDF SIZE(MB)", 100, HorizontalAlignment.Right)
            .Columns.Add("LDF SIZE(MB)", 100, HorizontalAlignment.Right)
            .Columns.Add("LOG USAGE(%)", 100, HorizontalAlignment.Right)
            .Columns.Add("DBID", 100, HorizontalAlignment.Right)
            .Columns.Add("LOCATION", 250, HorizontalAlignment.Left)
            .Columns.Add("SYSTEM NAMES", 500, HorizontalAlignment.Left)
            .Columns.Add("PATH", 250, HorizontalAlignment.Left)
            ' Each row gets the name as item text plus nine subitems, so indexes run 1 STATUS, 2
            ' USERS, 3 MDF, 4 LDF, 5 LOG USAGE, 6 DBID, 7 LOCATION, 8 SYSTEM NAMES, 9 PATH. The
            ' numbers passed to Add are only initial text, and .Text replaces it at once.
            Do While CQuery1.Read
                ' A NULL name becomes an empty row caption instead of raising an error.
                .Items.Add(IIf(CQuery1.Item("Name") & "" = "", "", CQuery1.Item("Name")))
                .Items.Item(r).SubItems.Add(0).Text = "ATTACHED"
                .Items.Item(r).SubItems.Add(1).Text = ""
                .Items.Item(r).SubItems.Add(2).Text = ""
                .Items.Item(r).SubItems.Add(3).Text = ""
                .Items.Item(r).SubItems.Add(4).Text = ""
                .Items.Item(r).SubItems.Add(5).Text = CQuery1.Item("DBId")
                .Items.Item(r).SubItems.Add(6).Text = CQuery1.Item("FileName")
                .Items.Item(r).SubItems.Add(7).Text = ""
                ' PATH is the file name with its second character removed, so C:\Data\x.mdf
                ' becomes C\Data\x.mdf.
                .Items.Item(r).SubItems.Add(8).Text = Mid(CQuery1.Item("FileName"), 1, 1) & Mid(CQuery1.Item("FileName"), 3)
                ' Rows start checked, so a backup or log clear with no changes acts on every
                ' listed database.
                .Items(r).Checked = True
                r = r + 1
            Loop

            For I = 0 To .Items.Count - 1
                ' Lists the distinct client host names with a session in this database, found by
                ' the DBID held in SubItems(6).
                CQuery = SKDATA("Select distinct hostname from sysprocesses where dbid = " & Val(.Items.Item(I).SubItems(6).Text), SqlCon)
                j = 0
                StrData = ""
                Do While CQuery.Read
                    StrData = StrData & Trim(CQuery.Item("HostName") & "") & ","
                    Counti = Counti + 1
                    j = j + 1
                Loop
                ' Drops the trailing comma, so hosts PC1 and PC2 build "PC1,PC2," and show as
                ' "PC1,PC2".
                If StrData <> "" Then StrData = Mid(StrData, 1, Len(StrData) - 1)
                ' USERS is the number of distinct hosts counted above, not the number of sessions.
                .Items.Item(I).SubItems(2).Text = Counti
                .Items.Item(I).SubItems(8).Text = StrData
                ' If the database has disappeared since the list was built, the jump to label 1
                ' skips the size and log queries and leaves those columns blank.
                CQuery = SKDATA("select * from sysdatabases where name='" & SqlText(.Items(I).SubItems(0).Text) & "'", SqlCon)
                If CQuery.Read = False Then GoTo 1
                CQuery = SKDATA("select sum(size) As size from " & SqlName(.Items(I).SubItems(0).Text) & "..sysFILES where groupid = 1 ", SqlCon)
                If CQuery.Read = True Then
                    ' sysfiles sizes are in 8 KB pages, so a primary filegroup of 1280 pages shows
                    ' as 1280*8/1024 = 10.00 MB.
                    .Items.Item(I).SubItems(3).Text = Format(CDbl(CQuery.Item("Size") * 8 / 1024), "0.00")
                End If
                ' groupid 0 selects the log files, which belong to no filegroup, so this sum is
                ' the LDF size.
                CQuery = SKDATA("select sum(size) As size from " & SqlName(.Items(I).SubItems(0).Text) & "..sysFILES where groupid = 0 ", SqlCon)
                If CQuery.Read = True Then .Items.Item(I).SubItems(4).Text = Format(CDbl(CQuery.Item("Size") * 8 / 1024), "0.00")
                ' DBCC SQLPERF(LOGSPACE) returns one row per database on the server. The loop
                ' scans for this row's name and stops at the first match.
                CQuery = SKDATA("DBCC SQLPERF(LOGSPACE)", SqlCon)
                LogCount = 0
                Do While CQuery.Read = True
                    ' The names are trimmed and compared case-insensitively, so "acc " in the
                    ' catalog matches the row "ACC".
                    If (UCase(Trim(CQuery.Item("database name"))) = UCase(Trim(.Items.Item(I).SubItems(0).Text))) = True Then
                        .Items.Item(I).SubItems(5).Text = Format(CQuery.Item("log space used (%)"), "0.00")
                        LogCount = 1
                        Exit Do
                    End If
                    LogCount = LogCount + 1
                Loop
1:
                ' Resets the per-row counters. Without this, Counti would carry one database's
                ' host count into the next row.
                Counti = 0
                StrData = ""
            Next
            .Focus()
        End With
        SqlCon.Close()

        ' Reached after the connection is closed, so the message appears only when no database
        ' matched the chosen filter.
        If r = 0 Then
            MsgBox("There is No Such Database in the Name of " & Trim(compcode), MsgBoxStyle.Critical, "SKSUN")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Builds the same rows and statistics as Fill_grid, but the user chooses the source. Yes lists
    ''' names starting with compcode, No lists every database on the server, and BackUpDataBases is
    ''' not consulted.
    ''' </summary>
    Private Sub Fill_grid1()

        Dim I, j, slno, LogCount As Integer
        Dim Counti As Double
        Dim CQuery As SqlDataReader
        Dim CQuery1 As SqlDataReader
        Dim StrData As String
        Dim SqlCon As New SqlConnection()
        SqlCon.ConnectionString = MastStr
        SqlCon.Open()
        CQuery1 = SKDATA("Use Master", SqlCon)
        ' Unlike Fill_grid, this prompt always appears, so F1 is the only way to list databases
        ' outside the active BackUpDataBases set.
        If MsgBox("Do You Want Filter Database", vbYesNo, "Solsatro") = vbYes Then
            CQuery1 = SKDATA("SELECT * FROM SYSDATABASES WHERE name like '" & Trim(compcode) & "%' Order By name", SqlCon)
        Else
            CQuery1 = SKDATA("SELECT * FROM SYSDATABASES Order by Name", SqlCon)
        End If

        r = 0
        With Me.CboDatabase
            .Items.Clear()
            .Clear()

            .Columns.Add("DESCRIPTION", 125, HorizontalAlignment.Left)
            .Columns.Add("STATUS", 75, HorizontalAlignment.Right)
            .Columns.Add("USERS", 50, HorizontalAlignment.Right)
            .Columns.Add("MDF SIZE(MB)", 100, HorizontalAlignment.Right)
            .Columns.Add("LDF SIZE(MB)", 100, HorizontalAlignment.Right)
            .Columns.Add("LOG USAGE(%)", 100, HorizontalAlignment.Right)
            .Columns.Add("DBID", 100, HorizontalAlignment.Right)
            .Columns.Add("LOCATION", 250, HorizontalAlignment.Left)
            .Columns.Add("SYSTEM NAMES", 500, HorizontalAlignment.Left)
            .Columns.Add("PATH", 250, HorizontalAlignment.Left)
            Do While CQuery1.Read
                .Items.Add(IIf(CQuery1.Item("Name") & "" = "", "", CQuery1.Item("Name")))
                .Items.Item(r).SubItems.Add(0).Text = "ATTACHED"
                .Items.Item(r).SubItems.Add(1).Text = ""
                .Items.Item(r).SubItems.Add(2).Text = ""
                .Items.Item(r).SubItems.Add(3).Text = ""
                .Items.Item(r).SubItems.Add(4).Text = ""
                .Items.Item(r).SubItems.Add(5).Text = CQuery1.Item("DBId")
                .Items.Item(r).SubItems.Add(6).Text = CQuery1.Item("FileName")
                .Items.Item(r).SubItems.Add(7).Text = ""
                .Items.Item(r).SubItems.Add(8).Text = Mid(CQuery1.Item("FileName"), 1, 1) & Mid(CQuery1.Item("FileName"), 3)
                .Items(r).Checked = True
                r = r + 1
            Loop

            ' From here the statistics pass matches Fill_grid step for step, so a change to the
            ' column layout or a query is needed in both methods.
            For I = 0 To .Items.Count - 1
                CQuery = SKDATA("Select distinct hostname from sysprocesses where dbid = " & Val(.Items.Item(I).SubItems(6).Text), SqlCon)
                j = 0
                StrData = ""
                Do While CQuery.Read
                    StrData = StrData & Trim(CQuery.Item("HostName") & "") & ","
                    Counti = Counti + 1
                    j = j + 1
                Loop
                If StrData <> "" Then StrData = Mid(StrData, 1, Len(StrData) - 1)
                .Items.Item(I).SubItems(2).Text = Counti
                .Items.Item(I).SubItems(8).Text = StrData
                CQuery = SKDATA("select * from sysdatabases where name='" & SqlText(.Items(I).SubItems(0).Text) & "'", SqlCon)
                If CQuery.Read = False Then GoTo 1
                CQuery = SKDATA("select sum(size) As size from " & SqlName(.Items(I).SubItems(0).Text) & "..sysFILES where groupid = 1 ", SqlCon)
                If CQuery.Read = True Then
                    .Items.Item(I).SubItems(3).Text = Format(CDbl(CQuery.Item("Size") * 8 / 1024), "0.00")
                End If
                CQuery = SKDATA("select sum(size) As size from " & SqlName(.Items(I).SubItems(0).Text) & "..sysFILES where groupid = 0 ", SqlCon)
                If CQuery.Read = True Then .Items.Item(I).SubItems(4).Text = Format(CDbl(CQuery.Item("Size") * 8 / 1024), "0.00")
                CQuery = SKDATA("DBCC SQLPERF(LOGSPACE)", SqlCon)
                LogCount = 0
                Do While CQuery.Read = True
                    If (UCase(Trim(CQuery.Item("database name"))) = UCase(Trim(.Items.Item(I).SubItems(0).Text))) = True Then
                        .Items.Item(I).SubItems(5).Text = Format(CQuery.Item("log space used (%)"), "0.00")
                        LogCount = 1
                        Exit Do
                    End If
                    LogCount = LogCount + 1
                Loop
1:
                Counti = 0
                StrData = ""
            Next
            .Focus()
        End With
        SqlCon.Close()

        If r = 0 Then
            MsgBox("There is No Such Database in the Name of " & Trim(compcode), MsgBoxStyle.Critical, "SKSUN")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Resizes the form to fill MainForm, less fixed margins, every time the form is activated,
    ''' then minimizes the other open forms.
    ''' </summary>
    Private Sub FrmBackUp_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        Width = MainForm.Width - 20
        Height = MainForm.Height - 85
        Me.WindowState = FormWindowState.Normal
        Me.Left = 0
        Me.Top = 0
        VisibleSep()
    End Sub

    ''' <summary>
    ''' Minimizes every open form except this one (matched by Name) and any form whose Tag is
    ''' "mainform", so only the main form and this form stay open.
    ''' </summary>
    Private Sub VisibleSep()
        Dim obcForm As Form

        For Each obcForm In Application.OpenForms
            If Trim(obcForm.Tag) <> "mainform" And Trim(obcForm.Name) <> Me.Name Then
                obcForm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub


    ''' <summary>
    ''' Lets MainForm restore its own layout once this form is gone.
    ''' </summary>
    Private Sub FrmBackUp_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Sizes the form, styles the buttons, loads both backup paths from SKPARAMCONTROL and fills
    ''' the list.
    ''' </summary>
    Private Sub FrmBackUp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Width = MainForm.Width - 20
        Height = MainForm.Height - 85
        Me.Left = 0
        Me.Top = 0
        ButtonColors()
        SkTimer.Enabled = True
        With CboDatabase
            .Items.Clear()
            .Clear()
            ' This column set is short-lived, because the Fill_grid call at the end clears it and
            ' installs its own order and widths.
            .Columns.Add("DESCRIPTION", 100, HorizontalAlignment.Right)
            .Columns.Add("PATH", 100, HorizontalAlignment.Right)
            .Columns.Add("STATUS", 100, HorizontalAlignment.Right)
            .Columns.Add("LOCATION", 100, HorizontalAlignment.Right)
            .Columns.Add("USERS", 100, HorizontalAlignment.Right)
            .Columns.Add("SYSTEM NAMES", 100, HorizontalAlignment.Right)
            .Columns.Add("DBID", 100, HorizontalAlignment.Right)
            .Columns.Add("MDF SIZE(MB)", 100, HorizontalAlignment.Right)
            .Columns.Add("LDF SIZE(MB)", 100, HorizontalAlignment.Right)
            .Columns.Add("LOG USAGE(%)", 100, HorizontalAlignment.Right)
        End With
        ' The local path and the network path come from the BACKUPPATH and BACKUPPATHNETWORK
        ' parameters, so the user can start a backup without browsing.
        TxtFile.Text = SKPARAMCONTROL("BACKUPPATH", "PARAMTEXT")
        TxtFile1.Text = SKPARAMCONTROL("BACKUPPATHNETWORK", "PARAMTEXT")
        Fill_grid()
    End Sub

    ''' <summary>
    ''' Every call passes pattern 0, so all six buttons get the white-to-light-blue gradient with
    ''' blue text.
    ''' </summary>
    Private Sub ButtonColors()
        Call DrawcolorButton(cmdBackUp, 0)
        Call DrawcolorButton(CmdBrowse, 0)
        Call DrawcolorButton(CmdBrowse1, 0)
        Call DrawcolorButton(cmdLogFileClear, 0)
        Call DrawcolorButton(cmdTempFileClear, 0)
        Call DrawcolorButton(CmdExit, 0)
    End Sub

    ''' <summary>
    ''' Paints a vertical gradient into a bitmap sized to the button and sets it as BackgroundImage.
    ''' The bitmap keeps the button's size at the moment of the call. Pattern 1 ends in dark blue
    ''' with white text, and any other value ends in light blue with blue text.
    ''' </summary>
    Private Sub DrawcolorButton(ByVal Ctl As Button, ByVal Pattern As Int32)
        Dim Bt As Button
        Bt = Ctl
        Dim B As Bitmap = New Bitmap(Bt.Width, Bt.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim G As Graphics = Graphics.FromImage(B)
        Dim Title2 As Color = Color.FromArgb(0, 155, 255)
        Dim Title1 As Color = Color.FromArgb(0, 155, 255)
        If Pattern = 1 Then
            Title1 = Color.FromArgb(255, 255, 255)
            Title2 = Color.FromArgb(0, 0, 255)
            Bt.ForeColor = Color.White

        Else
            Title1 = Color.FromArgb(255, 255, 255)
            Title2 = Color.FromArgb(0, 155, 255)
            Bt.ForeColor = Color.Blue

        End If

        ' LinearGradientMode.Vertical runs from Title1 at the top to Title2 at the bottom of the
        ' button's display rectangle.
        Dim T2 As New System.Drawing.Drawing2D.LinearGradientBrush(Bt.DisplayRectangle, Title1, Title2, System.Drawing.Drawing2D.LinearGradientMode.Vertical)

        G.FillRectangle(T2, Bt.DisplayRectangle)
        Bt.BackgroundImage = B
        Bt.Image = Nothing

        Bt = Nothing
    End Sub
    ''' <summary>
    ''' Sets MdiParent before showing MainForm, so this form always opens as a child inside the main
    ''' window.
    ''' </summary>
    Sub New()
        MyBase.New()

        InitializeComponent()
        MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>
    ''' F1 relists with Fill_grid1. Ctrl+A checks every row and Ctrl+R unchecks every row, and both
    ''' need Ctrl alone because Modifiers must equal Keys.Control. U with any modifiers saves the
    ''' checked rows as the active backup set.
    ''' </summary>
    Private Sub CboDatabase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDatabase.KeyDown
        Dim i As Integer
        If e.KeyCode = Keys.F1 Then
            Fill_grid1()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            With CboDatabase
                For i = 0 To .Items.Count - 1
                    .Items(i).Checked = True

                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            With CboDatabase
                For i = 0 To .Items.Count - 1
                    .Items(i).Checked = False

                Next
            End With

        ElseIf e.KeyCode = Keys.U Then
            With CboDatabase
                ' Marks every BackUpDataBases row inactive first, so after the loop only the
                ' checked databases are active. That set is what Fill_grid's
                ' isnull(Active,'')<>'N' filter shows.
                If Not SKCREATE("UpDate BackUpDataBases Set Active='N' ", MainCon) Then
                    MsgBox("Database UpDate Error, Kindly Retry")
                End If
                For i = 0 To .Items.Count - 1
                    If (.Items(i).Checked = True) Then
                        ' Names are stored in upper case and matched in upper case, with quotes
                        ' doubled, so "acc" and "ACC" share one row.
                        Rs = SKDATA("Select * from BackUpDataBases where isnull(DataBaseName,'')='" & Replace(UCase(Trim(.Items.Item(i).SubItems(0).Text) & ""), "'", "''") & "'", MainCon)
                        If Rs.Read = True Then
                            If Not SKCREATE("UpDate BackUpDataBases Set Active='Y' where isnull(DataBaseName,'')='" & Replace(UCase(Trim(.Items.Item(i).SubItems(0).Text) & ""), "'", "''") & "'", MainCon) Then
                                MsgBox("Database UpDate Error, Kindly Retry")
                            End If
                        Else
                            ' A new row is stamped with ServerDate's date and the local clock's
                            ' time without zero padding, so 9:05:03 is written as 9:5:3. It is
                            ' marked UpStatus 'A', Reason 'ADD', Active 'Y'.
                            If Not SKCREATE("Insert into BackUpDataBases(DataBaseName,LUpdated,LUpdateTime,LStartTime,LEndTime,upStaff,UpStatus,Reason,Release,Active) values ('" & Replace(UCase(Trim(.Items.Item(i).SubItems(0).Text) & ""), "'", "''") & "','" & Format(ServerDate, "dd/MMM/yyyy") & "','" & Format(ServerDate, "dd/MMM/yyyy") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & Format(ServerDate, "dd/MMM/yyyy") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & Format(ServerDate, "dd/MMM/yyyy") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & Replace(UCase(Trim(frmRENVARA.LBLUSERNAME.Text)), "'", "''") & "','A','ADD','" & Trim(TimeCaption) & "','Y')", MainCon) Then
                                MsgBox("Database UpDate Error, Kindly Retry")
                            End If
                        End If
                    End If
                Next
                ' This message appears after the loop whether or not any update above showed an
                ' error.
                MsgBox("UpDate Success")
            End With
        End If
    End Sub

    ''' <summary>
    ''' For each checked database: switches to SIMPLE recovery, optionally shrinks the data, shrinks
    ''' the log file to 1 MB, and switches back to FULL. It then refreshes the sizes in the grid.
    ''' </summary>
    Private Sub cmdLogFileClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogFileClear.Click
        Dim i As Integer = 0
        Dim Chk As Boolean = False
        ' The loop blocks the UI thread, so the busy image and labels are refreshed by hand to
        ' repaint between databases.
        imgFish.Visible = True
        imgFish.Refresh()

        With CboDatabase

            For i = 0 To .Items.Count - 1
                imgFish.Refresh()
                If .Items(i).Checked = True Then
                    Chk = True
                    LblProcessing.Visible = True
                    LblProcessing.Text = UCase(Trim(.Items.Item(i).SubItems(0).Text) & "    DataBase Logfile Clear Processing")
                    LblProcessing.Refresh()
                    Dim CreatCon As New SqlConnection
                    Dim CQuery As SqlDataReader
                    Dim Query1 As SqlDataReader
                    Dim ChkEmp As Boolean
                    CreatCon.ConnectionString = MastStr
                    CreatCon.Open()
                    ' Uses a master connection, because the recovery model of a database is
                    ' changed from outside it. In SIMPLE recovery the inactive log can be
                    ' truncated, which lets the shrink below release the space.
                    CQuery = SKDATA("ALTER DATABASE [" & Replace(Trim(.Items.Item(i).SubItems(0).Text), "]", "]]") & "] SET RECOVERY SIMPLE WITH NO_WAIT", CreatCon)
                    CreatCon.Close()
                    ' SYSFILES and DBCC SHRINKFILE act on the current database, so the statements
                    ' below rely on the connection SKConnection returns for this name.
                    CreatCon = SKConnection(Trim(.Items.Item(i).SubItems(0).Text))
                    ' When ChkDataSyncronize is checked, the whole database is shrunk and file 1,
                    ' the primary data file, is shrunk toward 1 MB.
                    If ChkDataSyncronize.Checked Then
                        CQuery = SKDATA("DBCC SHRINKDATABASE (N'" & SqlText(Trim(.Items.Item(i).SubItems(0).Text)) & "')", CreatCon)
                        CQuery = SKDATA("SELECT NAME FROM SYSFILES WHERE FILEID = 1", CreatCon)
                        ChkEmp = CQuery.Read
                        If ChkEmp = True Then

                            Query1 = SKDATA(" dbcc shrinkfile(N'" & SqlText(Trim(CQuery.Item("Name"))) & "',1)", CreatCon)
                        End If
                    End If
                    ' FILEID 2 is the first log file in a database created with one data file and
                    ' one log file, and shrinkfile asks for a 1 MB target.
                    CQuery = SKDATA("SELECT NAME FROM SYSFILES WHERE FILEID = 2", CreatCon)
                    ChkEmp = CQuery.Read
                    If ChkEmp = True Then

                        Query1 = SKDATA(" dbcc shrinkfile(N'" & SqlText(Trim(CQuery.Item("Name"))) & "',1)", CreatCon)
                    End If
                    If CreatCon.State <> ConnectionState.Closed Then
                        CreatCon.Close()
                    End If
                    CreatCon.ConnectionString = MastStr
                    CreatCon.Open()
                    ' Returns the database to FULL recovery. Under FULL, log backups can restart
                    ' only after the next full backup.
                    CQuery = SKDATA("ALTER DATABASE [" & Replace(Trim(.Items.Item(i).SubItems(0).Text), "]", "]]") & "] SET RECOVERY FULL WITH NO_WAIT", CreatCon)
                    If CreatCon.State <> ConnectionState.Closed Then
                        CreatCon.Close()
                    End If
                    CreatCon.ConnectionString = MastStr
                    CreatCon.Open()
                    CreatCon.Close()
                End If
            Next
        End With

        ' Chk is set only by a checked row, so this message means nothing was processed.
        If Not Chk Then
            MsgBox("First Select Database")
        End If
        imgFish.Visible = False
        imgFish.Refresh()
        LblProcessing.Visible = False
        Fill_grid()
    End Sub

    ''' <summary>
    ''' Runs in three passes over the checked rows: empties each log as cmdLogFileClear does but
    ''' without the data shrink, backs each database up into TxtFile, then copies each file to
    ''' TxtFile1 if that path is set. Each pass stamps BackUpDataBases.
    ''' </summary>
    Private Sub cmdBackUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackUp.Click
        Dim i As Integer = 0
        Dim Chk As Boolean = False
        Dim cmd As SqlCommand
        imgFish.Visible = True
        imgFish.Refresh()
        LblProcessCount.Visible = True
        LblProcessCount.Refresh()


        With CboDatabase

            For i = 0 To .Items.Count - 1
                imgFish.Refresh()
                LblProcessCount.Refresh()
                LblProcessCount.Text = ""
                LblProcessCount.Refresh()
                If .Items(i).Checked = True Then
                    Chk = True
                    LblProcessing.Visible = True

                    ' The first pass clears logs, so the label shows "Logfile Clear". The backup
                    ' pass below changes the text.
                    LblProcessing.Text = UCase(Trim(.Items.Item(i).SubItems(0).Text) & "    DataBase Logfile Clear Processing")
                    LblProcessing.Refresh()
                    Dim CreatCon As New SqlConnection
                    Dim CQuery As SqlDataReader
                    Dim Query1 As SqlDataReader
                    Dim ChkEmp As Boolean
                    CreatCon.ConnectionString = MastStr
                    CreatCon.Open()
                    ' Because this pass leaves each database in FULL recovery, the full backups
                    ' taken below come after the switch.
                    CQuery = SKDATA("ALTER DATABASE [" & Replace(Trim(.Items.Item(i).SubItems(0).Text), "]", "]]") & "] SET RECOVERY SIMPLE WITH NO_WAIT", CreatCon)
                    CreatCon.Close()
                    CreatCon = SKConnection(Trim(.Items.Item(i).SubItems(0).Text))

                    CQuery = SKDATA("SELECT NAME FROM SYSFILES WHERE FILEID = 2", CreatCon)
                    ChkEmp = CQuery.Read
                    If ChkEmp = True Then

                        Query1 = SKDATA(" dbcc shrinkfile(N'" & SqlText(Trim(CQuery.Item("Name"))) & "',1)", CreatCon)
                    End If
                    If CreatCon.State <> ConnectionState.Closed Then
                        CreatCon.Close()
                    End If
                    CreatCon.ConnectionString = MastStr
                    CreatCon.Open()
                    CQuery = SKDATA("ALTER DATABASE [" & Replace(Trim(.Items.Item(i).SubItems(0).Text), "]", "]]") & "] SET RECOVERY FULL WITH NO_WAIT", CreatCon)
                    If CreatCon.State <> ConnectionState.Closed Then
                        CreatCon.Close()
                    End If
                    CreatCon.ConnectionString = MastStr
                    CreatCon.Open()
                    CreatCon.Close()
                End If
            Next
        End With
        ' With nothing checked, the indicators are hidden and the method stops before any backup
        ' path is checked.
        If Not Chk Then
            imgFish.Visible = False
            imgFish.Refresh()
            LblProcessCount.Visible = False
            LblProcessCount.Refresh()
            MsgBox("Select Database First")
            Exit Sub
        End If

        With CboDatabase
            ' From here any run-time error, including one re-raised by NewBackUp, jumps to Err.
            ' The remaining databases are then left unprocessed.
            On Error GoTo Err
            If Trim(TxtFile.Text) <> "" Then
                ' Removes one trailing backslash, so D:\Bak\ becomes D:\Bak and the "\" added when
                ' names are built is not doubled.
                If Mid(Trim(TxtFile.Text), Len(Trim(TxtFile.Text)), 1) = "\" Then
                    TxtFile.Text = Mid(Trim(TxtFile.Text), 1, Len(Trim(TxtFile.Text)) - 1)
                End If
                Dim Str As String
                Dim BackDateTmp As Date
                ' Round-trips today's date through text, so BackDateTmp holds today at midnight.
                ' Only its weekday is used.
                BackDateTmp = Format(Now.ToString("dd/MMM/yyyy"), "")
                Dim BKskba2 As String
                ' BkTimes keeps each database's backup time so the copy pass can rebuild the exact
                ' date-stamped name.
                Dim BkTimes(.Items.Count - 1) As Date
                For i = 0 To .Items.Count - 1
                    imgFish.Refresh()
                    LblProcessCount.Refresh()
                    LblProcessCount.Text = ""
                    LblProcessCount.Refresh()

                    If .Items(i).Checked = True Then

                        Chk = True

                        ' Records the start time and TimeCaption before the backup. The SKCREATE
                        ' result is not acted on.
                        If Not SKCREATE("UpDate BackUpDataBases Set Release='" & Trim(TimeCaption) & "',LStartTime='" & Format(ServerDate, "dd/MMM/yyyy") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(DatabaseName,'')='" & Replace(Trim(.Items.Item(i).SubItems(0).Text), "'", "''") & "'", MainCon) Then

                        End If
                        LblProcessing.Visible = True
                        LblProcessing.Text = UCase(Trim(.Items.Item(i).SubItems(0).Text) & "    DataBase BackUp Processing")
                        LblProcessing.Refresh()
                        Str = ""
                        ' Builds the weekday base name, so ACC backed up on a Monday gives
                        ' SkMonACC.
                        If Weekday(BackDateTmp) = vbSunday Then
                            Str = "SkSun" & Trim(.Items.Item(i).SubItems(0).Text)
                        End If
                        If Weekday(BackDateTmp) = vbMonday Then
                            Str = "SkMon" & Trim(.Items.Item(i).SubItems(0).Text)
                        End If
                        If Weekday(BackDateTmp) = vbTuesday Then
                            Str = "SkTue" & Trim(.Items.Item(i).SubItems(0).Text)
                        End If
                        If Weekday(BackDateTmp) = vbWednesday Then
                            Str = "SkWed" & Trim(.Items.Item(i).SubItems(0).Text)
                        End If
                        If Weekday(BackDateTmp) = vbThursday Then
                            Str = "SkThu" & Trim(.Items.Item(i).SubItems(0).Text)
                        End If
                        If Weekday(BackDateTmp) = vbFriday Then
                            Str = "SkFri" & Trim(.Items.Item(i).SubItems(0).Text)
                        End If
                        If Weekday(BackDateTmp) = vbSaturday Then
                            Str = "SkSat" & Trim(.Items.Item(i).SubItems(0).Text)
                        End If
                        ' Writes skde.bat into the backup folder. It switches to the drive root,
                        ' then deletes the file this run will overwrite.
                        FileOpen(1, Trim(TxtFile.Text) & "\" & "skde.bat", OpenMode.Output, , , Len(1))
                        PrintLine(1, "@ echo off")
                        PrintLine(1, "CD\")
                        PrintLine(1, Trim(TxtFile.Text) & "\")
                        ' Only the weekday and day-of-month schemes delete anything. The
                        ' date-stamped scheme never reuses a name, so it writes no del line.
                        If RadioWeekDay.Checked = True Then
                            If Weekday(BackDateTmp) = vbSunday Then
                                ' The weekday del line holds a bare file name, while the
                                ' day-of-month line below holds the full path.
                                PrintLine(1, "del " & BatchFileName("SkSun" & Trim(.Items.Item(i).SubItems(0).Text) & ".bak"))
                            End If
                            If Weekday(BackDateTmp) = vbMonday Then
                                PrintLine(1, "del " & BatchFileName("SkMon" & Trim(.Items.Item(i).SubItems(0).Text) & ".bak"))
                            End If
                            If Weekday(BackDateTmp) = vbTuesday Then
                                PrintLine(1, "del " & BatchFileName("SkTue" & Trim(.Items.Item(i).SubItems(0).Text) & ".bak"))
                            End If
                            If Weekday(BackDateTmp) = vbWednesday Then
                                PrintLine(1, "del " & BatchFileName("SkWed" & Trim(.Items.Item(i).SubItems(0).Text) & ".bak"))
                            End If
                            If Weekday(BackDateTmp) = vbThursday Then
                                PrintLine(1, "del " & BatchFileName("SkThu" & Trim(.Items.Item(i).SubItems(0).Text) & ".bak"))
                            End If
                            If Weekday(BackDateTmp) = vbFriday Then
                                PrintLine(1, "del " & BatchFileName("SkFri" & Trim(.Items.Item(i).SubItems(0).Text) & ".bak"))
                            End If
                            If Weekday(BackDateTmp) = vbSaturday Then
                                PrintLine(1, "del " & BatchFileName("SkSat" & Trim(.Items.Item(i).SubItems(0).Text) & ".bak"))
                            End If
                        ElseIf RadioDay.Checked = True Then
                            ' For day 12, ACC's day-of-month file is D:\Bak\ACC12.bak, quoted by
                            ' BatchFileName.
                            PrintLine(1, "del " & BatchFileName(Trim(TxtFile.Text) & "\" & Trim(.Items.Item(i).SubItems(0).Text) & Now.Day & ".bak"))
                        End If

                        PrintLine(1, "exit")
                        FileClose(1)
                        ' Runs the batch hidden. Wait is False, so Shell returns while the batch
                        ' is still running.
                        Shell(Trim(TxtFile.Text) & "\" & "skde.bat", AppWinStyle.Hide, False, -1)

                        If Radiodate.Checked = True Then
                            BkTimes(i) = Now
                            ' Date-stamped name: ACC backed up on day 5 of March at 14:07:09
                            ' becomes ACC5Mar, then the year, then H14M7S9.bak.
                            BKskba2 = Trim(TxtFile.Text) & "\" & Trim(.Items.Item(i).SubItems(0).Text) & "" & BkTimes(i).Day & "" & MonthName(BkTimes(i).Month, True) & "" & BkTimes(i).Year & "H" & BkTimes(i).Hour & "M" & BkTimes(i).Minute & "S" & BkTimes(i).Second & ".bak"
                        Else
                            If RadioDay.Checked = True Then
                                ' The day-of-month scheme reuses names monthly, so ACC12.bak is
                                ' replaced on the 12th of each month.
                                BKskba2 = Trim(TxtFile.Text) & "\" & Trim(.Items.Item(i).SubItems(0).Text) & "" & Now.Day & ".bak"
                            Else
                                BKskba2 = Trim(TxtFile.Text) & "\" & Str & ".bak"
                            End If
                        End If

                        ' ChkOld unchecked uses the SMO backup in NewBackUp, with a progress
                        ' percentage. Checked, it issues a plain BACKUP DATABASE statement.
                        If Not ChkOld.Checked Then
                            NewBackUp(BKskba2, i, Trim(.Items.Item(i).SubItems(0).Text))
                        Else
                            Dim SqlCon As New SqlConnection
                            SqlCon.ConnectionString = MastStr
                            SqlCon.Open()
                            ' WITH FORMAT writes a new media header, so any earlier backup sets in
                            ' the target file are discarded. The backup set's name is the weekday
                            ' base name plus ".bak".
                            cmd = New SqlCommand("BACKUP DATABASE [" & Replace(Trim(.Items.Item(i).SubItems(0).Text), "]", "]]") & "] TO  DISK = N'" & Replace(Trim(BKskba2), "'", "''") & "' with format,name='" & Replace(Trim(Str), "'", "''") & ".bak'", SqlCon)
                            If cmd.Connection.State <> ConnectionState.Closed Then
                                cmd.Connection.Close()
                            End If
                            cmd.Connection.Open()
                            ' CommandTimeout 0 removes the client time limit, so a large backup is
                            ' not cut off.
                            cmd.CommandTimeout = 0
                            cmd.ExecuteNonQuery()
                            If SqlCon.State <> ConnectionState.Closed Then
                                SqlCon.Close()
                            End If
                            ' UpStatus 'B' and LEndTime mark the backup as finished. NewBackUp
                            ' writes the same stamp for the SMO path.
                            If Not SKCREATE("UpDate BackUpDataBases Set Release='" & Trim(TimeCaption) & "',UpStatus='B',LUpdated='" & Format(ServerDate, "dd/MMM/yyyy") & "',LEndTime='" & Format(ServerDate, "dd/MMM/yyyy") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(DatabaseName,'')='" & Replace(Trim(.Items.Item(i).SubItems(0).Text), "'", "''") & "'", MainCon) Then

                            End If

                        End If
                    End If

                Next
                MsgBox("Process (1) Over")

                ' The copy pass runs only when a network path is set, and it rebuilds each file
                ' name exactly as the backup pass did.
                If Trim(TxtFile1.Text) <> "" Then
                    If Mid(Trim(TxtFile.Text), Len(Trim(TxtFile.Text)), 1) = "\" Then
                        TxtFile.Text = Mid(Trim(TxtFile.Text), 1, Len(Trim(TxtFile.Text)) - 1)
                    End If
                    If Mid(Trim(TxtFile1.Text), Len(Trim(TxtFile1.Text)), 1) = "\" Then
                        TxtFile1.Text = Mid(Trim(TxtFile1.Text), 1, Len(Trim(TxtFile1.Text)) - 1)
                    End If
                    ' BackDateTmp and Now.Day are taken again here, so the weekday and
                    ' day-of-month schemes name the same file only if both passes run on the same
                    ' calendar day.
                    BackDateTmp = Format(Now.ToString("dd/MMM/yyyy"), "")
                    Dim SKDbbAcc, AHDbbAcc As String
                    For i = 0 To .Items.Count - 1
                        imgFish.Refresh()
                        LblProcessCount.Refresh()
                        LblProcessCount.Text = ""
                        LblProcessCount.Refresh()
                        If .Items(i).Checked = True Then
                            LblProcessing.Visible = True
                            LblProcessing.Text = UCase(Trim(.Items.Item(i).SubItems(0).Text) & "    DataBase BackUp UpDate Processing")
                            LblProcessing.Refresh()
                            Str = ""
                            If Weekday(BackDateTmp) = vbSunday Then
                                Str = "SkSun" & Trim(.Items.Item(i).SubItems(0).Text)
                            End If
                            If Weekday(BackDateTmp) = vbMonday Then
                                Str = "SkMon" & Trim(.Items.Item(i).SubItems(0).Text)
                            End If
                            If Weekday(BackDateTmp) = vbTuesday Then
                                Str = "SkTue" & Trim(.Items.Item(i).SubItems(0).Text)
                            End If
                            If Weekday(BackDateTmp) = vbWednesday Then
                                Str = "SkWed" & Trim(.Items.Item(i).SubItems(0).Text)
                            End If
                            If Weekday(BackDateTmp) = vbThursday Then
                                Str = "SkThu" & Trim(.Items.Item(i).SubItems(0).Text)
                            End If
                            If Weekday(BackDateTmp) = vbFriday Then
                                Str = "SkFri" & Trim(.Items.Item(i).SubItems(0).Text)
                            End If
                            If Weekday(BackDateTmp) = vbSaturday Then
                                Str = "SkSat" & Trim(.Items.Item(i).SubItems(0).Text)
                            End If
                            SKDbbAcc = ""
                            If Radiodate.Checked = True Then
                                ' Reuses BkTimes(i) rather than Now, so the source and target
                                ' names match the file written above.
                                BKskba2 = Trim(TxtFile.Text) & "\" & Trim(.Items.Item(i).SubItems(0).Text) & "" & BkTimes(i).Day & "" & MonthName(BkTimes(i).Month, True) & "" & BkTimes(i).Year & "H" & BkTimes(i).Hour & "M" & BkTimes(i).Minute & "S" & BkTimes(i).Second & ".bak"
                                SKDbbAcc = Trim(TxtFile1.Text) & "\" & Trim(.Items.Item(i).SubItems(0).Text) & "" & BkTimes(i).Day & "" & MonthName(BkTimes(i).Month, True) & "" & BkTimes(i).Year & "H" & BkTimes(i).Hour & "M" & BkTimes(i).Minute & "S" & BkTimes(i).Second & ".bak"
                            Else
                                If RadioDay.Checked = True Then
                                    BKskba2 = Trim(TxtFile.Text) & "\" & Trim(.Items.Item(i).SubItems(0).Text) & "" & Now.Day & ".bak"
                                    SKDbbAcc = Trim(TxtFile1.Text) & "\" & Trim(.Items.Item(i).SubItems(0).Text) & "" & Now.Day & ".bak"
                                Else
                                    BKskba2 = Trim(TxtFile.Text) & "\" & Str & ".bak"
                                    SKDbbAcc = Trim(TxtFile1.Text) & "\" & Str & ".bak"
                                End If
                            End If
                            ' Deletes any existing copy first, so the target name holds this run's
                            ' file.
                            If Dir(SKDbbAcc) <> "" Then
                                Kill(SKDbbAcc)
                            End If
                            FileCopy(BKskba2, SKDbbAcc)
                            ' UpStatus 'C' and LEndTime1 record the finished copy, separately from
                            ' the backup's LEndTime.
                            If Not SKCREATE("UpDate BackUpDataBases Set UpStatus='C',LUpdated='" & Format(ServerDate, "dd/MMM/yyyy") & "',LEndTime1='" & Format(ServerDate, "dd/MMM/yyyy") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(DatabaseName,'')='" & Replace(Trim(.Items.Item(i).SubItems(0).Text), "'", "''") & "'", MainCon) Then

                            End If
                        End If

                    Next
                End If
                ' Refreshes the grid so the sizes and log usage after the backup appear before the
                ' success message.
                Fill_grid()
                imgFish.Visible = False
                imgFish.Refresh()
                LblProcessCount.Visible = False
                LblProcessCount.Refresh()
                MsgBox("Backup Sucessfully")
                LblProcessing.Text = ""
                LblProcessing.Refresh()
                LblProcessing.Visible = False
            Else
                ' By the time an empty path is reported, the log pass above has already changed
                ' every checked database.
                imgFish.Visible = False
                imgFish.Refresh()
                LblProcessCount.Visible = False
                LblProcessCount.Refresh()

                MsgBox("Please Fill Path")
                CmdBrowse.Focus()
            End If
            imgFish.Visible = False
            imgFish.Refresh()
            LblProcessCount.Visible = False
            LblProcessCount.Refresh()
            Exit Sub
' Hides the indicators and shows the error text. LblProcessing keeps its last text, which names
' the database that failed.
Err:
            imgFish.Visible = False
            imgFish.Refresh()
            LblProcessCount.Visible = False
            LblProcessCount.Refresh()
            MsgBox(Err.Description)
        End With
    End Sub

    ''' <summary>
    ''' The ShowDialog result is not checked, so Cancel copies whatever SelectedPath already holds
    ''' into TxtFile.
    ''' </summary>
    Private Sub CmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBrowse.Click
        SKFolderBrowserDialog.ShowDialog()
        TxtFile.Text = SKFolderBrowserDialog.SelectedPath
        TxtFile.Focus()
    End Sub

    ''' <summary>
    ''' Minimizes the form instead of closing it, so FormClosed does not fire and ViewSet is called
    ''' here directly.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click

        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Handles SMO's PercentComplete for the backup that NewBackUp starts. SqlBackup blocks the UI
    ''' thread, so the label and the busy image are repainted by hand.
    ''' </summary>
    Private Sub ProgressEventHandler(ByVal sender As Object, ByVal e As PercentCompleteEventArgs)
        LblProcessCount.Text = e.Percent & "%"
        LblProcessCount.Refresh()
        imgFish.Refresh()
    End Sub
    ''' <summary>
    ''' The text boxes turn aqua while focused and white when focus leaves.
    ''' </summary>
    Private Sub TxtFile_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFile.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFile_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFile.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Ctl is typed Object and BackColor is resolved at run time, so any control with that property
    ''' works. Pattern 1 gives aqua and anything else white, so a box stays white after it first
    ''' loses focus.
    ''' </summary>
    Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Int32)

        If Pattern = 1 Then

            Ctl.backcolor = Color.Aqua
        Else
            Ctl.backcolor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' As with CmdBrowse, Cancel still copies the current SelectedPath, here into the network path
    ''' box.
    ''' </summary>
    Private Sub CmdBrowse1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBrowse1.Click
        SKFolderBrowserDialog.ShowDialog()
        TxtFile1.Text = SKFolderBrowserDialog.SelectedPath
        TxtFile1.Focus()
    End Sub


    ''' <summary>
    ''' Drops and recreates, empty, every database whose name starts with compcode followed by REP.
    ''' The files go under pat, with a 3 MB primary and a 1 MB log. It asks for the fixed password
    ''' first.
    ''' </summary>
    Private Sub cmdTempFileClear_Click(sender As Object, e As EventArgs) Handles cmdTempFileClear.Click
        Dim BL As Boolean
        ' The input is trimmed and uppercased before the comparison, so case and surrounding
        ' spaces do not matter.
        If UCase(Trim(InputBox("Enter The Password"))) <> "REP" Then
            MsgBox("Invalid Password")
            Exit Sub
        End If
        Dim ConCreate As New SqlConnection
        If ConCreate.State <> ConnectionState.Closed Then
            ConCreate.Close()
        End If
        ' DROP DATABASE fails while another session uses the database, so other machines must
        ' disconnect first.
        MsgBox("Kindly Close Application in All System")
        On Error GoTo Err
        ConCreate.ConnectionString = MastStr
        ConCreate.Open()
        rs1 = New DataTable
        ' The list is loaded into a DataTable, so no open reader holds ConCreate while DROP and
        ' CREATE run on it.
        ada1 = New SqlDataAdapter("Select * from sysdatabases where name like '" & Trim(compcode) & "REP%' order by name", ConCreate)
        cmd1 = New SqlCommandBuilder(ada1)
        ada1.Fill(rs1)
        For i As Integer = 0 To rs1.Rows.Count - 1
            ' Switches to master before each drop, because a database cannot be dropped while it
            ' is the connection's current database.
            If Not SKCREATE("USE [master]", ConCreate) Then
                BL = True
            Else
                ' A failed drop sets BL and skips the create for that database, and the loop moves
                ' on to the next one.
                If Not SKCREATE("DROP DATABASE " & SqlName(Trim(rs1.Rows(i)("Name") & "")) & " ", ConCreate) Then
                    BL = True
                Else
                    ' Recreates the database with data and log files named after it, 10% growth
                    ' and a fixed collation.
                    If Not SKCREATE("CREATE DATABASE " & SqlName(Trim(rs1.Rows(i)("Name") & "")) & " ON PRIMARY (NAME = N'" & SqlText(Trim(rs1.Rows(i)("Name") & "")) & "', FILENAME = N'" & SqlText(Trim(pat) & "\" & Trim(rs1.Rows(i)("Name") & "") & ".MDF") & "' , SIZE = 3, FILEGROWTH = 10%) LOG ON (NAME = N'" & SqlText(Trim(rs1.Rows(i)("Name") & "") & "_Log") & "', FILENAME = N'" & SqlText(Trim(pat) & "\" & Trim(rs1.Rows(i)("Name") & "") & "_Log.LDF") & "' , SIZE = 1, FILEGROWTH = 10%) COLLATE SQL_Latin1_General_CP1_CI_AS ", ConCreate) Then
                        BL = True
                    End If
                End If
            End If

        Next
        If ConCreate.State <> ConnectionState.Closed Then
            ConCreate.Close()
        End If
        ' BL records whether any USE, DROP or CREATE failed, so a single failure gives "Clear
        ' Fail" even when the others succeeded.
        If BL = True Then
            MsgBox("Clear Fail")
        Else
            MsgBox("Clear Succes")
        End If
        Exit Sub
Err:
        MsgBox(Err.Description)
        If ConCreate.State <> ConnectionState.Closed Then
            ConCreate.Close()
        End If
    End Sub
    ''' <summary>
    ''' Takes a full SMO backup of the grid row at BKI into the file BKskba2, reporting progress
    ''' through ProgressEventHandler, and then stamps BackUpDataBases. DatabaseName is used only for
    ''' that stamp, while the database backed up comes from the row.
    ''' </summary>
    Private Sub NewBackUp(ByVal BKskba2 As String, ByVal BKI As Integer, ByVal DatabaseName As String)

        On Error GoTo Err
        Dim Backup As New Backup()
        ' Connects to the server named by conset.server, with a statement timeout parsed from
        ' TxtTimeOut. Val turns empty or non-numeric text into 0.
        Dim BackServer As New Server(conset.server)
        BackServer.ConnectionContext.StatementTimeout = Val(TxtTimeOut.Text)

        'Add a device to the Backup object
        Backup.Devices.AddDevice(Trim(BKskba2), DeviceType.File)

        'Specify the Database to Backup
        Backup.Database = Trim(CboDatabase.Items.Item(BKI).SubItems(0).Text)
        Backup.Action = BackupActionType.Database
        ' Initialize True overwrites existing backup sets in the file, so each run leaves one set
        ' per file.
        Backup.Initialize = True
        ' A notification interval of 1 raises PercentComplete at every whole percent.
        Backup.PercentCompleteNotification = 1
        'Start the Backup process
        AddHandler Backup.PercentComplete, AddressOf ProgressEventHandler
        ' SqlBackup runs synchronously, and the stamp below is written only after it returns
        ' without error.
        Backup.SqlBackup(BackServer)
        If Not SKCREATE("UpDate BackUpDataBases Set Release='" & Trim(TimeCaption) & "',UpStatus='B',LUpdated='" & Format(ServerDate, "dd/MMM/yyyy") & "',LEndTime='" & Format(ServerDate, "dd/MMM/yyyy") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(DatabaseName,'')='" & Replace(Trim(DatabaseName), "'", "''") & "'", MainCon) Then

        End If
        Exit Sub
Err:
        ' Re-raises the error with its number and text, so cmdBackUp's Err handler reports it and
        ' stops the run.
        Err.Raise(Err.Number, Err.Source, Err.Description)
    End Sub


    ''' <summary>
    ''' Bracket-quotes an identifier and doubles any closing bracket, so a]b becomes [a]]b].
    ''' </summary>
    Private Function SqlName(ByVal Name As String) As String
        Return "[" & Replace(Name & "", "]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Doubles single quotes for use inside a T-SQL string literal, so it's becomes it''s. Nothing
    ''' receives a Nothing value, which becomes "".
    ''' </summary>
    Private Function SqlText(ByVal Value As String) As String
        Return Replace(Value & "", "'", "''")
    End Function

    ''' <summary>
    ''' Removes double quotes, doubles % so cmd does not expand variables inside a batch file, and
    ''' wraps the result in quotes. So 50%.bak becomes "50%%.bak".
    ''' </summary>
    Private Function BatchFileName(ByVal Name As String) As String
        Return """" & Replace(Replace(Name & "", """", ""), "%", "%%") & """"
    End Function

    Private Sub TxtFile1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFile1.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFile1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFile1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTimeOut_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTimeOut.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTimeOut_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTimeOut.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
