' Lists pending authentication requests in DataProduct and lets an operator accept or reject them
' from the keyboard. CmdGenerate_Click loads every row whose AcceptYN is empty, null or 'N'. The Y
' and R keys write the decision through SKCREATE on BackCon and then reload the list, so handled
' rows drop out. While the form is loaded, a timer compares the main form's date pickers and ends
' the application when the from-date passes the to-date.
Imports System.Data.DataTable
Imports System.Data.SqlClient
Public Class FrmAuthentication
    ''' <summary>
    ''' Form-level state shared between handlers; lblEControlCode carries the Rno of the row being
    ''' accepted or rejected.
    ''' </summary>
    Dim ErrDesc As String, ScanMenu As Boolean, StrsqlN As SqlCommand, StrsqlTN As SqlCommand, StrMnuName As String
    Dim StrSubMenuText As String, StrMnuText As String, R As Integer, SkChk As Boolean, DefaultWt As Double
    Dim StrColumn As String, StrInsert As String, TRANS As SqlTransaction, MAINS As SqlTransaction, StrPass As Boolean
    Dim b As String, EntMode As Integer, SkCon As String, lblEOperCode As Double, lblEControlCode As String, j As Integer

    Private Sub CmdGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGenerate.Click
        Dim ConB As New SqlConnection
        ConB.ConnectionString = BackStr
        ConB.Open()
        ' EntMode is set to 3 on every reload.
        EntMode = 3
        Dim SqlQ As String, SqlC As String, DbAdp As SqlDataAdapter, DbDs As DataSet, i As Integer = 0
        SqlQ = ""
        ' Operator names come from mainDB's Operator table by code. Style 103 gives dd/mm/yyyy.
        ' For 9:05 AM, style 100 ends in " 9:05AM", and Right 7 plus LTrim leaves "9:05AM".
        SqlQ = "select " &
        "(Select Top 1 OperName from " & mainDB & ".Dbo.Operator where Oper_Code=D.Oper_Code) OperName," &
        " Details, AgentName, Node_Id, CONVERT(VARCHAR(10), InsertDate, 103) RDATE,LTrim(Right(CONVERT(VARCHAR(20), InsertTime, 100),7)) UpTime,AcceptYN," &
        " (Select Top 1 OperName from " & mainDB & ".Dbo.Operator where Oper_Code=D.AcceptOper_Code) AccepterName," &
        " RejectReason," &
        " Oper_Code,Rno,AcceptOper_Code " &
        " from authentication D where isnull(AcceptYN,'') in('N','') Order by OperName,InsertDate,InsertTime "
        DbAdp = New SqlDataAdapter(SqlQ, ConB)
        DbDs = New DataSet
        ' The table name includes Node_Id, so the DataSet table is named per node.
        DbAdp.Fill(DbDs, "SKAuth" & Node_Id)
        ConB.Dispose()
        With DataProduct
            With .ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With DataProduct
                ' Clearing DataSource first forces the grid to rebuild its columns from the new
                ' table.
                .DataSource = Nothing
                .DataSource = DbDs.Tables("SKAuth" & Node_Id)
                .Refresh()
                ' The widths follow the SELECT order: operator, details, agent, node, date, time,
                ' AcceptYN. Columns from index 7 (accepter, reason, codes, Rno) are hidden but
                ' still readable by name, which the key handler relies on for Rno.
                .Columns(0).Width = 200
                .Columns(1).Width = 250
                .Columns(2).Width = 200
                .Columns(3).Width = 75
                .Columns(4).Width = 75
                .Columns(5).Width = 50
                .Columns(6).Width = 50
                For i = 7 To .ColumnCount - 1
                    .Columns(i).Visible = False
                Next
                .Focus()
            End With
        End With
    End Sub

    Private Sub DataProduct_KeyDown(sender As Object, e As KeyEventArgs) Handles DataProduct.KeyDown
        With DataProduct
            ' Without a current row there is no Rno to update.
            If .CurrentRow Is Nothing Then Exit Sub
            If e.KeyCode = Keys.Y Then
                Dim Rowindex, colindex As Integer
                Rowindex = .CurrentRow.Index
                colindex = .SelectedCells(0).ColumnIndex
                lblEControlCode = Val(Trim(.Item("Rno", Rowindex).Value))
                ' AcceptTime is built from unpadded parts, so 9:05:03 is stored as "9:5:3". On
                ' success the grid reloads, and the accepted row no longer matches the pending
                ' filter.
                If SKCREATE("update Authentication set AcceptYN='Y' , AcceptOper_Code=" & Val(frmRENVARA.lblusercode.Text) & _
                            ",AcceptDate='" & Now.ToString("dd/MMM/yyyy") & "',AcceptTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & _
                     "' where Rno=" & Val(lblEControlCode) & " ", BackCon) = True Then
                    .Item("AcceptYN", Rowindex).Value = "Y"
                    CmdGenerate_Click(CmdGenerate, SKClick)
                Else
                    MsgBox("It is not Set")
                End If
            ElseIf e.KeyCode = Keys.R Then
                Dim Rreason As String = ""
                ' An empty or all-blank reason cancels the rejection before anything is written.
                Rreason = InputBox("Enter The Reject Reason", "")
                If Trim(Rreason) = "" Then
                    MsgBox("Invalid Reason")
                    Exit Sub
                End If
                Dim Rowindex, colindex As Integer
                Rowindex = .CurrentRow.Index
                colindex = .SelectedCells(0).ColumnIndex
                lblEControlCode = Val(Trim(.Item("Rno", Rowindex).Value))
                ' Single quotes in the reason are doubled so the text stays inside its SQL string
                ' literal. AcceptYN 'R' marks the rejection, and the row leaves the pending list
                ' on reload.
                If SKCREATE("update Authentication set AcceptYN='R',RejectReason='" & Replace(Trim(Rreason), "'", "''") & "',AcceptOper_Code=" & Val(frmRENVARA.lblusercode.Text) & _
                            ",AcceptDate='" & Now.ToString("dd/MMM/yyyy") & "',AcceptTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & _
                     "' where Rno=" & Val(lblEControlCode) & " ", BackCon) = True Then
                    .Item("AcceptYN", Rowindex).Value = "R"
                    CmdGenerate_Click(CmdGenerate, SKClick)
                Else
                    MsgBox("It is not Set")
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' The size and KeyPreview are set again on every activation, not just at load.
    ''' </summary>
    Private Sub FrmAuthentication_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Restores the main form's picture, clears the open-form flag and lets MainForm refresh its
    ''' view.
    ''' </summary>
    Private Sub FrmAuthentication_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmAuthentication = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmAuthentication_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        SkTimer.Enabled = True
    End Sub

    Private Sub SkTimer_Tick(sender As Object, e As EventArgs) Handles SkTimer.Tick
        ' The timer is disabled before the message box so later ticks cannot stack more boxes; End
        ' then terminates the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub DataProduct_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataProduct.CellContentClick
    End Sub
End Class
