' Builds comma-separated column lists for a SQL Server table, optionally prefixed with a table
' alias, by opening a short-lived ADODB connection that logs in with the module-level pass value.
' FetchCol takes its server from the module-level server field and its database from a
' SqlConnection's Database name, while FetchColADODB takes both as strings; otherwise the two
' follow the same steps. Mode 0 reads field metadata from an empty result set and skips fields by
' attribute value; any other mode reads INFORMATION_SCHEMA and skips identity columns.
' BeldaVanClass is a separate holder pairing a description with a value.
Imports System.Data.SqlClient
Imports System.Management
Imports System.Security.Cryptography
Imports C1.Win.C1FlexGrid
Partial Module conset

    ''' <summary>
    ''' Server name read by FetchCol when it builds its connection string, so it must be set before
    ''' FetchCol is called.
    ''' </summary>
    Public server As String


    ''' <summary>
    ''' Holds one description and value string pair, set through the constructor and changeable
    ''' through its two properties.
    ''' </summary>
    Public Class BeldaVanClass
        Private BeldaVanItemName As String
        Private BeldaVanItemValue As String

        'constructor:
        Public Sub New(ByVal desc As String, ByVal value As String)
            BeldaVanItemName = desc
            BeldaVanItemValue = value
        End Sub

        ' just in case they are needed
        Public Property Description() As String
            Get
                Return BeldaVanItemName
            End Get
            Set(ByVal value As String)
                BeldaVanItemName = value
            End Set
        End Property
        Public Property Value() As String
            Get
                Return BeldaVanItemValue
            End Get
            Set(ByVal value As String)
                BeldaVanItemValue = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Returns the column names of tblname as one comma-separated string, each prefixed with
    ''' StrAlias and a dot unless StrAlias is empty; STRDATATYPE 0 chooses the field-metadata read,
    ''' and any other value chooses the catalogue query.
    ''' </summary>
    Public Function FetchCol(ByVal tblname As String, ByVal StrAlias As String, ByVal STRDATA As SqlConnection, ByVal STRDATATYPE As Integer) As String
        Dim Oconn As ADODB.Connection
        Dim Rs As ADODB.Recordset
        Dim LitStr As String
        Dim lFld As ADODB.Field
        Dim blnFirst As Boolean
        Oconn = New ADODB.Connection
        Rs = New ADODB.Recordset
        blnFirst = True
        LitStr = ""
        If Oconn.State Then Oconn.Close()
        Oconn.ConnectionString = "provider=sqloledb;server=" & server & ";database=" & STRDATA.Database & ";uid=sa;password=" & pass
        ' The connection opens before Try, so if opening fails the Finally block does not run and
        ' the exception reaches the caller.
        Oconn.Open()
        Try

        If Rs.State Then Rs.Close()
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Rs.CursorType = ADODB.CursorTypeEnum.adOpenStatic
        Rs.LockType = ADODB.LockTypeEnum.adLockBatchOptimistic
        If STRDATATYPE = 0 Then
            ' The 1=2 condition returns no rows but still exposes every column's Field metadata.
            Rs.Open("select * from " & tblname & " with (nolock)  where 1=2", Oconn)
            For Each lFld In Rs.Fields
                If blnFirst Then
                    ' Fields whose Attributes value is exactly 16 or 24 are left out; any other
                    ' value, including other combinations of those bits, is kept.
                    If (Not ((lFld.Attributes = 16 Or lFld.Attributes = 24) = True)) Then
                        LitStr = LitStr + CStr(IIf(StrAlias = "", "", StrAlias & ".")) & lFld.Name & ","
                    End If
                Else
                    LitStr = LitStr + CStr(IIf(StrAlias = "", "", StrAlias & ".")) & lFld.Name & ","
                End If
            Next lFld
        Else
            ' Only dbo-schema columns that are not identity columns are listed, in no order the
            ' query guarantees; quotes in tblname are doubled so the name stays inside the string
            ' literal.
            Rs.Open("select COLUMN_NAME, TABLE_NAME from INFORMATION_SCHEMA.COLUMNS where TABLE_SCHEMA = 'dbo' and table_name='" & Replace(tblname, "'", "''") & "' and COLUMNPROPERTY(object_id(TABLE_NAME), COLUMN_NAME, 'IsIdentity') <> 1 ", Oconn)
            If Not Rs.BOF Then
                Rs.MoveFirst()
            End If
            While Not Rs.EOF()
                LitStr = LitStr + CStr(IIf(StrAlias = "", "", StrAlias & ".")) & Rs.Fields("column_Name").Value & ","
                Rs.MoveNext()
            End While

        End If


        ' Drops the trailing comma; for alias t and kept columns Name and Qty, "t.Name,t.Qty,"
        ' becomes "t.Name,t.Qty". A table with no kept columns returns an empty string.
        If Len(LitStr) > 1 Then LitStr = Mid(LitStr, 1, Len(LitStr) - 1)


        Return LitStr
        Finally
            ' Closes the recordset and the connection whether the query succeeded or threw.
            If Rs.State Then Rs.Close()
            If Oconn.State Then Oconn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Gives the same result as FetchCol, but the server and database come from the StrServer and
    ''' STRDataBase arguments instead of the server field and a SqlConnection.
    ''' </summary>
    Public Function FetchColADODB(ByVal tblname As String, ByVal StrAlias As String, ByVal STRDataBase As String, ByVal StrServer As String, ByVal STRDATATYPE As Integer) As String
        Dim Oconn As ADODB.Connection
        Dim Rs As ADODB.Recordset
        Dim LitStr As String
        Dim lFld As ADODB.Field
        Dim blnFirst As Boolean
        Oconn = New ADODB.Connection
        Rs = New ADODB.Recordset
        blnFirst = True
        LitStr = ""
        If Oconn.State Then Oconn.Close()
        Oconn.ConnectionString = "provider=sqloledb;server=" & StrServer & ";database=" & STRDataBase & ";uid=sa;password=" & pass
        Oconn.Open()
        Try

        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Rs.CursorType = ADODB.CursorTypeEnum.adOpenStatic
        Rs.LockType = ADODB.LockTypeEnum.adLockBatchOptimistic
        If STRDATATYPE = 0 Then
            Rs.Open("select * from " & tblname & " with (nolock)  where 1=2", Oconn)
            For Each lFld In Rs.Fields
                If blnFirst Then
                    If (Not ((lFld.Attributes = 16 Or lFld.Attributes = 24) = True)) Then
                        LitStr = LitStr + CStr(IIf(StrAlias = "", "", StrAlias & ".")) & lFld.Name & ","
                    End If
                Else
                    LitStr = LitStr + CStr(IIf(StrAlias = "", "", StrAlias & ".")) & lFld.Name & ","
                End If
            Next lFld
        Else
            Rs.Open("select COLUMN_NAME, TABLE_NAME from INFORMATION_SCHEMA.COLUMNS where TABLE_SCHEMA = 'dbo' and table_name='" & Replace(tblname, "'", "''") & "' and COLUMNPROPERTY(object_id(TABLE_NAME), COLUMN_NAME, 'IsIdentity') <> 1 ", Oconn)
            If Not Rs.BOF Then
                Rs.MoveFirst()
            End If
            While Not Rs.EOF()
                LitStr = LitStr + CStr(IIf(StrAlias = "", "", StrAlias & ".")) & Rs.Fields("column_Name").Value & ","
                Rs.MoveNext()
            End While

        End If


        ' Same trailing-comma trim as in FetchCol, leaving an empty result unchanged.
        If Len(LitStr) > 1 Then LitStr = Mid(LitStr, 1, Len(LitStr) - 1)

        Return LitStr
        Finally
            If Rs.State Then Rs.Close()
            If Oconn.State Then Oconn.Close()
        End Try
    End Function

End Module
