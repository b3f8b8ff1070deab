''' <summary>
''' The small master forms: each lists, adds, edits and softly deletes the rows of one Table through MasterRows.
''' Labels names Label1, Label2 ... (comma separated); Kinds has a letter for the code (R read-only, N typed and empty
''' when Val is 0, T typed and empty when blank) and one for each of Cols (U upper-cased, T trimmed, N Val); a second
''' and third column show Label3/TxtField2 and Label4/TxtField3. A blank CodeEmpty or NameEmpty checks nothing.
''' </summary>
Public MustInherit Class MasterForm
    Private ReadOnly Table, CodeCol, Cols, Kinds, NameEmpty, CodeEmpty As String
    Private ReadOnly Boxes() As TextBox

    Protected Sub New(ByVal Caption As String, ByVal Labels As String, ByVal Table As String, ByVal CodeCol As String, ByVal Cols As String, ByVal Kinds As String, ByVal NameEmpty As String, Optional ByVal CodeEmpty As String = "")
        InitializeComponent()
        Me.Table = Table : Me.CodeCol = CodeCol : Me.Cols = Cols : Me.Kinds = Kinds : Me.NameEmpty = NameEmpty : Me.CodeEmpty = CodeEmpty
        Dim Captions() As Label = {Label1, Label2, Label3, Label4}
        Dim Texts() As String = Split(Labels, ",")
        For i As Integer = 0 To Texts.Length - 1
            Captions(i).Text = Texts(i)
        Next
        Boxes = New TextBox() {TxtCode, TxtName, TxtField2, TxtField3}.Take(Kinds.Length).ToArray()
        Label3.Visible = Boxes.Length > 2 : TxtField2.Visible = Boxes.Length > 2
        Label4.Visible = Boxes.Length > 3 : TxtField3.Visible = Boxes.Length > 3
        TxtCode.ReadOnly = (Kinds(0) = "R"c)
        Me.Name = Me.GetType().Name
        Me.Text = Caption
        Me.MdiParent = MainForm
    End Sub

    ''' <summary>
    ''' Sets the form's open flag (VAreaMaster and the like).
    ''' </summary>
    Protected MustOverride Sub SetOpen(ByVal Open As Boolean)

    Private Sub MasterForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        SetOpen(True)
        SkTimer.Enabled = True
        ShowRows()
    End Sub

    Private Sub MasterForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        SetOpen(False)
        MainForm.ViewSet()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub ShowRows()
        MasterList(DataProduct, "Select " & CodeCol & "," & Cols & " from " & Table & " where isnull(Active,'')<>'N' order by " & CodeCol)
    End Sub

    Private Sub DataProduct_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataProduct.CellClick
        MasterPick(DataProduct, Boxes)
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAdd.Click
        MasterClear(Boxes)
        If TxtCode.ReadOnly Then TxtName.Focus() Else TxtCode.Focus()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSave.Click
        If CodeEmpty <> "" AndAlso If(Kinds(0) = "N"c, Val(TxtCode.Text) = 0, Trim(TxtCode.Text) = "") Then MsgBox(CodeEmpty) : TxtCode.Focus() : Exit Sub
        If NameEmpty <> "" AndAlso Trim(TxtName.Text) = "" Then MsgBox(NameEmpty) : TxtName.Focus() : Exit Sub
        Dim Values As New List(Of Object)
        For i As Integer = 1 To Boxes.Length - 1
            Select Case Kinds(i)
                Case "U"c : Values.Add(UCase(Trim(Boxes(i).Text)))
                Case "T"c : Values.Add(Trim(Boxes(i).Text))
                Case Else : Values.Add(Val(Boxes(i).Text))
            End Select
        Next
        If MasterSave(Table, CodeCol, TxtCode.Text, Cols, Values.ToArray()) Then
            CmdAdd_Click(CmdAdd, SKClick)
            ShowRows()
        End If
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdDelete.Click
        If MasterDelete(Table, CodeCol, TxtCode.Text) Then
            CmdAdd_Click(CmdAdd, SKClick)
            ShowRows()
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
