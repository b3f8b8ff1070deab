''' <summary>
''' The small masters kept in Params, one column each: AREA, CITY, CATEGORY, BLOODGROUP, RELIGION,
''' OCCUPATION, MEMBER and REMARKS. The caller sets Label1 (the column) and the caption after Show;
''' the list follows Label1. Lists, adds, renames and softly deletes the values the other forms read.
''' </summary>
Public Class frmarea
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
    End Sub

    Private Sub frmarea_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        SkTimer.Enabled = True
        ShowRows()
    End Sub

    Private Sub frmarea_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' The Params column that Label1 names.
    ''' </summary>
    Private Function ColName() As String
        ' Spaces are removed, so a label of "BLOOD GROUP" gives the column BLOODGROUP. The result
        ' goes into the SQL unquoted, so Label1 must name a real Params column.
        Return Replace(Trim(Label1.Text), " ", "")
    End Function

    Private Sub ShowRows()
        ' Blank values and soft-deleted rows (Active 'N') are hidden, and distinct collapses
        ' repeated values. The form is then reset to add mode.
        MasterList(DataProduct, "Select distinct " & ColName() & " from Params where isnull(" & ColName() & ",'')<>'' and isnull(Active,'')<>'N' order by " & ColName())
        CmdAdd_Click(CmdAdd, SKClick)
    End Sub

    Private Sub Label1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Label1.TextChanged
        ' Load already lists the rows, so this relists only after Show. That happens when the
        ' caller sets Label1.
        If Me.Visible Then ShowRows()
    End Sub

    Private Sub DataProduct_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataProduct.CellClick
        MasterPick(DataProduct, TxtName)
        ' Tag keeps the value as it was picked. A rename looks for rows by this old value; a blank
        ' Tag means the next save adds a new value.
        TxtName.Tag = TxtName.Text
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAdd.Click
        TxtName.Text = "" : TxtName.Tag = ""
        TxtName.Focus()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSave.Click
        If Trim(TxtName.Text) = "" Then MsgBox(Trim(Label1.Text) & " Empty") : TxtName.Focus() : Exit Sub
        Try
            ' Values are stored upper-cased and trimmed. Only active rows count as duplicates, so
            ' renaming a value to itself is refused as already existing.
            If Val(MasterRun("Select count(*) from Params where " & ColName() & "=@P0 and isnull(Active,'')<>'N'", UCase(Trim(TxtName.Text)))) > 0 Then
                MsgBox(Trim(Label1.Text) & " Already Exist") : TxtName.Focus() : Exit Sub
            End If
            If Trim(TxtName.Tag & "") = "" Then
                MasterRun("Insert into Params(" & ColName() & ",Active,De) values (@P0,'Y','N')", UCase(Trim(TxtName.Text)))
            Else
                ' Renames every row holding the old value, whatever its Active flag.
                MasterRun("Update Params set " & ColName() & "=@P0 where " & ColName() & "=@P1", UCase(Trim(TxtName.Text)), Trim(TxtName.Tag & ""))
            End If
            ShowRows()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdDelete.Click
        If Trim(TxtName.Tag & "") = "" Then MsgBox("Select a Row to Delete") : Exit Sub
        If MsgBox("Are You Sure Delete " & Trim(TxtName.Tag & ""), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes Then Exit Sub
        Try
            ' Rows are kept but marked inactive. Because the duplicate check skips them, saving
            ' the same name later inserts a new row.
            MasterRun("Update Params set Active='N',De='Y' where " & ColName() & "=@P0", Trim(TxtName.Tag & ""))
            ShowRows()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
