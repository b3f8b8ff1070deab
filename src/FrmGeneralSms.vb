''' <summary>
''' GENERAL SMS: queues one message for the ticked customers in SMSTable (unsent, for FrmSMS to
''' send), one row per customer with a 10 or 11 digit cell number.
''' </summary>
Public Class FrmGeneralSms
    Public Sub New()
        InitializeComponent()
        ' Opens the form as a child window of MainForm.
        Me.MdiParent = MainForm
    End Sub

    Private Sub FrmGeneralSms_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The flag is set while the form is open and cleared in FormClosed. The view runs once on
        ' load, so an empty name box lists every customer with a cell number.
        VFrmGeneralSms = True
        SkTimer.Enabled = True
        CmdView_Click(CmdView, SKClick)
    End Sub

    Private Sub FrmGeneralSms_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmGeneralSms = False
        MainForm.ViewSet()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles SkTimer.Tick
        ' When MainForm's from-date passes its to-date, the timer stops, shows the message, and
        ' End terminates the whole program.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' Lists the customers whose name starts with TxtName, with a tick column Sele.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdView.Click
        ' TxtName becomes a prefix pattern, so "Ra" gives "Ra%". Deleted customers and those with
        ' no Cell are left out.
        MasterList(DataProduct, "Select CusCode,CusName,Area,City,Cell from Customer where isnull(De,'')<>'Y' and isnull(Cell,'')<>'' and CusName like @P0 order by CusName", Trim(TxtName.Text) & "%")
        Dim Dt As DataTable = DataProduct.DataSource
        ' The added column starts as DBNull in each row, which CmdSend checks before calling
        ' CBool.
        Dt.Columns.Add("Sele", GetType(Boolean)).SetOrdinal(0)
        ' Rebinding makes the grid create a column for Sele.
        DataProduct.DataSource = Nothing : DataProduct.DataSource = Dt
        For Each Col As DataGridViewColumn In DataProduct.Columns
            Col.ReadOnly = (Col.Name <> "Sele")
        Next
        ChkAll.Checked = False
    End Sub

    Private Sub ChkAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkAll.CheckedChanged
        For Each Row As DataGridViewRow In DataProduct.Rows
            Row.Cells("Sele").Value = ChkAll.Checked
        Next
    End Sub

    Private Sub CmdSend_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSend.Click
        Dim N As Integer = 0
        If Trim(TxtMessage.Text) = "" Then MsgBox("Message Empty") : TxtMessage.Focus() : Exit Sub
        ' Commits a tick that is still being edited, so the last click counts.
        DataProduct.EndEdit()
        Try
            For Each Row As DataGridViewRow In DataProduct.Rows
                ' Appending "" turns DBNull into an empty string.
                Dim Mobile As String = Trim(Row.Cells("Cell").Value & "")
                If Not IsDBNull(Row.Cells("Sele").Value) AndAlso CBool(Row.Cells("Sele").Value) AndAlso Len(Mobile) >= 10 AndAlso Len(Mobile) < 12 Then
                    ' Each row is a separate insert with SEND 'N'. The time parts are not
                    ' zero-padded, and a non-numeric CusCode is stored as 0.
                    MasterRun("insert into " & MAINDB & ".Dbo.SMSTable(Message,INSERTDATE,INSERTTIME,SEND,PORTNO,Node_Id,CUSCODE,Mobile) values (@P0,@P1,@P2,'N','0',@P3,@P4,@P5)", _
                              Trim(TxtMessage.Text), Now.ToString("dd/MMM/yyyy"), Now.Hour & ":" & Now.Minute & ":" & Now.Second, Trim(Node_Id), Val(Row.Cells("CusCode").Value & ""), Mobile)
                    N = N + 1
                End If
            Next
        Catch ex As Exception
            ' An error ends the loop, but rows inserted before it stay and are counted in N.
            MsgBox(ex.Message)
        End Try
        If N = 0 Then MsgBox("No Customer Selected") Else MsgBox(N & " SMS Queued")
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
