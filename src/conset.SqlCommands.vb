' Helpers that run SQL Server statements. One opens an ADO connection as sa with the module's
' password, and the others run statements through SqlClient. The SqlClient helpers without a
' transaction close their connection if it is in a non-closed state, reopen it and then execute,
' so callers need not track connection state. On failure, SKPARAMCONTROL, SKCLEAR and SKCREATE
' show the error and repeat the work if the user answers Yes, while SKCREATE1 just returns False.
Imports ADODB
Imports System.Data.SqlClient

Partial Module conset

    ''' <summary>
    ''' Password spliced into the ADO connection string, so it must be set before SKADODBConnection
    ''' is called.
    ''' </summary>
    Public pass As String
    ''' <summary>
    ''' Shared connection that SKPARAMCONTROL opens and closes on each call. Its connection string
    ''' has to be set before first use.
    ''' </summary>
    Public MainCon As New SqlConnection

    Public Function SKADODBConnection(ByVal STRDataBase As String, ByVal StrServer As String) As Connection
        Dim CON As New ADODB.Connection
        Dim STR As String
        STR = "Provider=SQLOLEDB;SERVER=" & Trim$(StrServer) & ";DATABASE=" & STRDataBase & ";UID=sa;Password=" & pass & ""
        If CON.State <> 0 Then CON.Close()
        CON.ConnectionString = STR
        CON.Open("", "", "", -1)
        SKADODBConnection = CON
    End Function

    ''' <summary>
    ''' Reads the column named by PARAMTYPE, aliased as PARAM, from the PARAMCONTROL row matching
    ''' the trimmed code. With the default this becomes "SELECT PARAM PARAM FROM PARAMCONTROL…". A
    ''' missing row or a null value yields "".
    ''' </summary>
    Public Function SKPARAMCONTROL(ByVal PARMCODE As String, Optional ByVal PARAMTYPE As String = "PARAM") As String
retry1:
        ' Yes jumps back to retry1 and builds a fresh command. No, or an empty description, leaves
        ' with whatever result was set before the error.
        On Error GoTo retryerr
        Dim COM As SqlCommand
        Dim REC As SqlDataReader
        COM = New SqlCommand("SELECT " & Trim$(PARAMTYPE) & " PARAM FROM PARAMCONTROL WHERE PARAMCODE=@PARAMCODE", MainCon)
        COM.Parameters.AddWithValue("@PARAMCODE", Trim$(PARMCODE))
        If COM.Connection.State <> ConnectionState.Closed Then COM.Connection.Close()
        COM.Connection.Open()
        COM.ExecuteNonQuery()
        REC = COM.ExecuteReader
        SKPARAMCONTROL = ""
        If REC.Read = True Then
            If Not REC.Item("PARAM") Is DBNull.Value Then
                SKPARAMCONTROL = REC.Item("PARAM")
            End If
        End If
        ' Closing the reader frees MainCon for the next call.
        REC.Close()
        Exit Function
retryerr:
        If Trim(Err.Description) <> "" Then
            If MsgBox(Err.Description & " Are You Retry", MsgBoxStyle.YesNo) = vbYes Then
                Resume retry1
            End If
        End If
    End Function

    ''' <summary>
    ''' Drops STRSTR as a view if one of that name exists, otherwise as a user table if one exists.
    ''' It always returns Nothing.
    ''' </summary>
    Public Function SKCLEAR(ByVal STRSTR As String, ByVal STRDATA As SqlConnection) As SqlDataReader
        Dim comclear As SqlCommand
        Dim STRERR As String = ""
retry1:
        Try
            comclear = New SqlCommand("if exists (select * from sysobjects where type='v' and name='" & STRSTR & "') drop view " & STRSTR & " else if exists (select * from sysobjects where type='u' and name='" & STRSTR & "') drop table " & STRSTR, STRDATA)
            ' State is converted to Boolean, so Closed (0) is False and any other state closes
            ' first.
            If comclear.Connection.State Then comclear.Connection.Close()
            ' STRERR carries the previous attempt's error. After a timeout the retry gets 720
            ' seconds; otherwise the command inherits the connection's connect timeout, 15 seconds
            ' by default.
            If Mid(Trim(STRERR), 1, 15) = "Timeout expired" Then
                comclear.CommandTimeout = 720
            Else
                comclear.CommandTimeout = STRDATA.ConnectionTimeout
            End If
            comclear.Connection.Open()
            comclear.ExecuteNonQuery()
            SKCLEAR = Nothing
        Catch ex As Exception
            If Not (Trim(Err.Description) = "") Then
                If MsgBox(Err.Description & " Are You Retry", MsgBoxStyle.YesNo) = vbYes Then
                    STRERR = Err.Description
                    GoTo retry1
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Drops the index STRTABLE.STRSTR when sysindexes lists that name. Exceptions propagate to the
    ''' caller.
    ''' </summary>
    Public Function SKCLEARINDEX(ByVal STRSTR As String, ByVal STRTABLE As String, ByVal STRDATA As SqlConnection) As SqlDataReader
        Dim comclear As SqlCommand
        comclear = New SqlCommand("if exists (select * from sysindexes where name='" & STRSTR & "') drop INDEX " & STRTABLE & "." & STRSTR & " ", STRDATA)
        If comclear.Connection.State Then comclear.Connection.Close()
        comclear.Connection.Open()
        comclear.ExecuteNonQuery()
        SKCLEARINDEX = Nothing
    End Function

    ''' <summary>
    ''' Runs any statement text and returns True on success. Answering No to the retry prompt
    ''' returns False.
    ''' </summary>
    Public Function SKCREATE(ByVal STRSTR As String, ByVal STRDATA As SqlConnection) As Boolean
        Dim comclear As SqlCommand
        Dim STRERR As String = ""
retry1:
        Try
            comclear = New SqlCommand(STRSTR, STRDATA)
            If comclear.Connection.State Then comclear.Connection.Close()
            If Mid(Trim(STRERR), 1, 15) = "Timeout expired" Then
                comclear.CommandTimeout = 720
            Else
                comclear.CommandTimeout = STRDATA.ConnectionTimeout
            End If
            comclear.Connection.Open()
            comclear.ExecuteNonQuery()
            SKCREATE = True
        Catch ex As Exception
            If (Trim(Err.Description) <> "") Then
                If MsgBox(Err.Description & " Are You Retry", MsgBoxStyle.YesNo) = vbYes Then
                    STRERR = Err.Description
                    GoTo retry1
                End If
            End If
        End Try
    End Function

    ' Runs one statement of a posting in the posting's own transaction on STRDATA, which the first
    ' statement opens and begins. A failure shows its error and returns False, with no offer to retry:
    ' the caller leaves and rolls the transaction back.
    Public Function SKCREATE(ByVal STRSTR As String, ByRef STRTRAN As SqlTransaction, ByVal STRDATA As SqlConnection) As Boolean
        Try
            ' Because STRTRAN is ByRef, only the first call opens STRDATA and begins the
            ' transaction. STRDATA must be closed at that point, or Open throws and False comes
            ' back.
            If STRTRAN Is Nothing Then STRDATA.Open() : STRTRAN = STRDATA.BeginTransaction
            Dim comclear As New SqlCommand(STRSTR, STRDATA, STRTRAN)
            comclear.ExecuteNonQuery()
            SKCREATE = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same as SKCREATE without a prompt or the longer timeout. Any exception routes to retry1,
    ''' which returns False.
    ''' </summary>
    Public Function SKCREATE1(ByVal STRSTR As String, ByVal STRDATA As SqlConnection) As Boolean
        Dim comclear As SqlCommand
        Try
            comclear = New SqlCommand(STRSTR, STRDATA)
            If comclear.Connection.State Then comclear.Connection.Close()
            comclear.CommandTimeout = STRDATA.ConnectionTimeout
            comclear.Connection.Open()
            comclear.ExecuteNonQuery()
            SKCREATE1 = True
        Catch ex As Exception
            GoTo retry1
        End Try
        Exit Function
retry1:
        SKCREATE1 = False
    End Function
End Module
