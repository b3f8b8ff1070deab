Imports System.Data.SqlClient
''' <summary>
''' The list, pick, save and soft delete that the small master forms share. Every statement runs on
''' MainCon with its values as parameters @P0, @P1 ... in the order given.
''' </summary>
Module MasterRows
    Private Function MasterCommand(ByVal STRSTR As String, ByVal Values() As Object) As SqlCommand
        Dim Cmd As New SqlCommand(STRSTR, MainCon)
        For i As Integer = 0 To Values.Length - 1
            Cmd.Parameters.AddWithValue("@P" & i, Values(i))
        Next
        If MainCon.State <> ConnectionState.Closed Then MainCon.Close()
        MainCon.Open()
        Return Cmd
    End Function

    ''' <summary>
    ''' A numeric code goes in as a number, any other as text.
    ''' </summary>
    Private Function MasterKey(ByVal Code As String) As Object
        If IsNumeric(Trim(Code)) Then Return CLng(Trim(Code)) Else Return Trim(Code)
    End Function

    ''' <summary>
    ''' Runs STRSTR and returns the first column of its first row, or Nothing.
    ''' </summary>
    Public Function MasterRun(ByVal STRSTR As String, ByVal ParamArray Values() As Object) As Object
        Return MasterCommand(STRSTR, Values).ExecuteScalar()
    End Function

    ''' <summary>
    ''' Shows the rows STRSTR returns in Grid.
    ''' </summary>
    Public Sub MasterList(ByVal Grid As DataGridView, ByVal STRSTR As String, ByVal ParamArray Values() As Object)
        Dim Dt As New DataTable
        Dim Da As New SqlDataAdapter(MasterCommand(STRSTR, Values))
        Da.Fill(Dt)
        Grid.DataSource = Dt
    End Sub

    ''' <summary>
    ''' Empties the boxes, ready for a new row.
    ''' </summary>
    Public Sub MasterClear(ByVal ParamArray Boxes() As TextBox)
        For Each Box As TextBox In Boxes
            Box.Text = ""
        Next
    End Sub

    ''' <summary>
    ''' Fills the boxes from the grid's current row, the first box from the first column and so on.
    ''' </summary>
    Public Sub MasterPick(ByVal Grid As DataGridView, ByVal ParamArray Boxes() As TextBox)
        If Grid.CurrentRow Is Nothing Then Exit Sub
        For i As Integer = 0 To Boxes.Length - 1
            Boxes(i).Text = Trim(Grid.CurrentRow.Cells(i).Value & "")
        Next
    End Sub

    ''' <summary>
    ''' Saves Values into the columns Cols (comma separated) of the row of Table whose KeyCol is Code:
    ''' updated when it exists, else inserted. A blank Code takes the next number. False on an error.
    ''' </summary>
    Public Function MasterSave(ByVal Table As String, ByVal KeyCol As String, ByVal Code As String, ByVal Cols As String, ByVal ParamArray Values() As Object) As Boolean
        Try
            Dim Names() As String = Split(Cols, ",")
            Dim All As New List(Of Object)
            If Trim(Code) = "" Then Code = MasterRun("Select isnull(max(" & KeyCol & "),0)+1 from " & Table)
            All.Add(MasterKey(Code)) : All.AddRange(Values)
            If Val(MasterRun("Select count(*) from " & Table & " where " & KeyCol & "=@P0", MasterKey(Code))) > 0 Then
                Dim SetList As String = ""
                For i As Integer = 0 To Names.Length - 1
                    SetList = SetList & IIf(i > 0, ",", "") & Names(i) & "=@P" & (i + 1)
                Next
                MasterRun("Update " & Table & " set " & SetList & ",Active='Y',De='N' where " & KeyCol & "=@P0", All.ToArray)
            Else
                Dim ValList As String = "@P0"
                For i As Integer = 0 To Names.Length - 1
                    ValList = ValList & ",@P" & (i + 1)
                Next
                MasterRun("Insert into " & Table & "(" & KeyCol & "," & Cols & ",Active,De) values (" & ValList & ",'Y','N')", All.ToArray)
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Marks the row of Table whose KeyCol is Code as deleted (Active 'N', De 'Y') after the user
    ''' confirms. False when nothing is picked, the user declines or on an error.
    ''' </summary>
    Public Function MasterDelete(ByVal Table As String, ByVal KeyCol As String, ByVal Code As String) As Boolean
        If Trim(Code) = "" Then MsgBox("Select a Row to Delete") : Return False
        If MsgBox("Are You Sure Delete " & Trim(Code), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes Then Return False
        Try
            MasterRun("Update " & Table & " set Active='N',De='Y' where " & KeyCol & "=@P0", MasterKey(Code))
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
End Module
