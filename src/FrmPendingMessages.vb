' Lists the messages for the current node that are not yet adjusted in a grid, and lets the user
' press A on a row to mark that message adjusted. The update writes Y to Adjt, and the grid is
' then reloaded so the row drops out of the list. Loading the form starts a timer and fills the
' grid. Each tick ends the application when MainForm's from date is later than its to date.
' Closing the form calls MainForm.VISIBLES.
Imports System.Data.SqlClient
Public Class FrmPendingMessages
    Dim ErrDesc As String
    Dim ScanMenu As Boolean
    Dim StrsqlN As SqlCommand
    Dim StrsqlTN As SqlCommand
    Dim StrMnuName As String
    Dim StrSubMenuText As String
    Dim StrMnuText As String
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim lblEOperCode As Double
    Dim lblEControlCode As String
    Dim j As Integer
    Private Sub CmdGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGenerate.Click
        ' The connection is opened only for the Fill call and is disposed straight after it, so
        ' the grid works on the disconnected DataSet.
        Dim Scn As New SqlConnection : Scn.ConnectionString = BackStr : Scn.Open()
        EntMode = 3
        Dim I As Integer = 0

        Dim strsql = "select Message Details,Node_Id, CONVERT(VARCHAR(10), InsertDate, 103) RDATE,LTrim(Right(CONVERT(VARCHAR(20), InsertTime, 100),7)) UpTime,Adjt,"
        ' The query keeps rows whose Adjt is null, empty or N for this node, oldest first.
        strsql = strsql & " Rno,AdjtOper_Code,Null ModuleName,Null RequestType, Null RequestValue,Null AutherisedPerson  from LANVALIOMessage D where isnull(Adjt,'') in('N','') and Node_Id=@NodeId Order by InsertDate,InsertTime "
        Dim sadap As New SqlDataAdapter(strsql, Scn)
        sadap.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(Node_Id))
        Dim ds As New DataSet
        sadap.Fill(ds, "SKAuthMess" & Node_Id)
        Scn.Dispose()
        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .BackColor = Color.Yellow
            .ForeColor = Color.Red
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct
            .DataSource = Nothing
            .DataSource = ds.Tables("SKAuthMess" & Node_Id)
            .Refresh()
            .Columns(0).Width = 650
            .Columns(1).Width = 50
            .Columns(2).Width = 100
            .Columns(3).Width = 100
            ' Columns from index 4 onward, such as Adjt and Rno, stay hidden but remain in the
            ' grid's data so KeyDown can read them by name.
            For I = 4 To .ColumnCount - 1
                .Columns(I).Visible = False
            Next
            .Focus()
        End With
    End Sub
    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        With DataProduct
            If e.KeyCode = Keys.A Then
                If .CurrentRow Is Nothing Then Exit Sub
                ' From here, run-time errors are skipped until On Error GoTo 0 runs after a
                ' successful update.
                On Error Resume Next
                Dim CRow As Integer = DataProduct.CurrentRow.Index
                Dim CCol As Integer = DataProduct.SelectedCells.Item(0).ColumnIndex
                ' Val turns a non-numeric Rno into 0.
                lblEControlCode = Val(Trim((.Item("Rno", CRow).Value)))
                If SKCREATE("update LANVALIOMessage set Adjt='Y', AdjtOper_Code=" & Val(frmRENVARA.lblusercode.Text) & ",AdjtDate='" & Now.ToString("dd/MMM/yyyy") & "',AdjtTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Rno=" & Val(lblEControlCode) & " ", BackCon) Then
                    .Item("Adjt", CRow).Value = "Y"
                    On Error GoTo 0
                    ' The grid is reloaded, and the row just set to Y no longer matches the query.
                    CmdGenerate_Click(Me.CmdGenerate, SKClick)
                Else
                    MsgBox("It is not Set")
                End If
            End If
        End With
    End Sub

    Private Sub FrmPendingMessages_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.VISIBLES()
    End Sub
    Private Sub FrmPendingMessages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        SkTimer.Enabled = True
        CmdGenerate_Click(Me.CmdGenerate, SKClick)
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' This check repeats on every tick while the form is open.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired") : End
        End If
    End Sub
End Class
