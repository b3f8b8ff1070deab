' The screen-resolution helper, the menu permissions and the ADODB query that the forms call.
Module resChanger
    ''' <summary>
    ''' Asks for a screen resolution of Width by Height. The display is the user's own setting here,
    ''' so the resolution stays as it is.
    ''' </summary>
    Public Sub changeRes(ByVal Width As Integer, ByVal Height As Integer)
    End Sub

    ''' <summary>
    ''' Hides the menu items that the operator has no SecurityMast row for.
    ''' </summary>
    Public Sub MenuVisible(ByVal StrUserCode As Double)
        MainForm.MenuVisibleShow(StrUserCode)
    End Sub

    ''' <summary>
    ''' Runs STRSTR on the ADODB connection STRDATA and returns the open recordset.
    ''' </summary>
    Public Function SKDATAADODB(ByVal STRSTR As String, ByVal STRDATA As ADODB.Connection) As ADODB.Recordset
        Dim RS As New ADODB.Recordset
        RS.Open(STRSTR, STRDATA)
        Return RS
    End Function
End Module
