' Stands in for ADODB (Microsoft ActiveX Data Objects, a COM library): Provider=SQLOLEDB connections
' are handed on to System.Data.SqlClient, Microsoft.Jet.OLEDB ones to the OleDb stand-in (stubs/OleDb);
' a Recordset holds the whole result, as a client cursor does.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Namespace Global.ADODB

    Public Enum CursorLocationEnum
        adUseServer = 2
        adUseClient = 3
    End Enum

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
        adLockBatchOptimistic = 4
    End Enum

    Public Enum CommandTypeEnum
        adCmdText = 1
        adCmdUnknown = 8
    End Enum

    Public Enum DataTypeEnum
        adVarChar = 200
        adVarWChar = 202
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Class Connection
        Public Property ConnectionString As String = ""
        Private Con, Trans As Object

        Public ReadOnly Property State() As Integer
            Get
                Return If(Con Is Nothing, 0, 1)
            End Get
        End Property

        ''' <summary>
        ''' Options is ignored, so the connection always opens synchronously, unlike ADO, which
        ''' opens asynchronously when Options is adAsyncConnect.
        ''' </summary>
        Public Sub Open(Optional ByVal ConnectionString As String = "", Optional ByVal UserID As String = "", Optional ByVal Password As String = "", Optional ByVal Options As Integer = -1)
            If Con IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            If ConnectionString <> "" Then Me.ConnectionString = ConnectionString
            Dim B As New DbConnectionStringBuilder With {.ConnectionString = Me.ConnectionString}
            Dim Provider = If(B.ContainsKey("Provider"), CStr(B("Provider")), "")
            Dim C As Object
            If Provider.StartsWith("Microsoft.Jet", StringComparison.OrdinalIgnoreCase) OrElse Provider.StartsWith("Microsoft.ACE", StringComparison.OrdinalIgnoreCase) Then
                C = New Global.System.Data.OleDb.OleDbConnection(Me.ConnectionString)
            Else
                ' The OLE DB keys (Server, Database, UID, Integrated Security=SSPI ...) are SqlClient's too.
                Dim S As New SqlConnectionStringBuilder
                For Each K As String In B.Keys
                    Try
                        S(K) = B(K)
                    Catch ex As ArgumentException
                    End Try
                Next
                If UserID <> "" Then S.UserID = UserID
                If Password <> "" Then S.Password = Password
                C = New SqlConnection(S.ConnectionString)
            End If
            C.Open()
            Con = C
        End Sub

        Public Sub Close()
            If Con Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Con.Close()
            Con = Nothing : Trans = Nothing
        End Sub

        Public Function Execute(ByVal CommandText As String) As Recordset
            Dim Rs As New Recordset
            Run(CommandText, New List(Of Parameter), Rs)
            Return Rs
        End Function

        ''' <summary>
        ''' Returns no nesting level, unlike ADO's BeginTrans. On a closed connection the late-bound
        ''' call on Nothing throws a NullReferenceException rather than ADO's closed-object error.
        ''' </summary>
        Public Sub BeginTrans()
            Trans = Con.BeginTransaction()
        End Sub

        Public Sub CommitTrans()
            Trans.Commit()
            Trans = Nothing
        End Sub

        Public Sub RollbackTrans()
            Trans.Rollback()
            Trans = Nothing
        End Sub

        ' Runs the text inside the open transaction; the "?" marks take the parameters in order.
        Friend Sub Run(ByVal Sql As String, ByVal Params As List(Of Parameter), ByVal Into As Recordset)
            If Con Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Dim Jet = TypeOf Con Is Global.System.Data.OleDb.OleDbConnection, N = 0
            Dim Cmd As Object = Con.CreateCommand()
            Cmd.CommandText = If(Jet, Sql, Regex.Replace(Sql, "'[^']*'|\?", Function(M) If(M.Value = "?", "@P" & Threading.Interlocked.Increment(N), M.Value)))
            Cmd.Transaction = Trans
            For I = 0 To Params.Count - 1
                Cmd.Parameters.AddWithValue(If(Jet, "", "@P" & (I + 1)), If(Params(I).Value, DBNull.Value))
            Next
            Using R As IDataReader = Cmd.ExecuteReader()
                Into.Load(R)
            End Using
        End Sub
    End Class

    Public Class Recordset
        ''' <summary>
        ''' CursorLocation, CursorType and LockType are only stored. Every recordset is read in full
        ''' and cannot be updated whatever they say, unlike ADO, where they choose the cursor and
        ''' the locking.
        ''' </summary>
        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public Property CursorType As CursorTypeEnum = CursorTypeEnum.adOpenForwardOnly
        Public Property LockType As LockTypeEnum = LockTypeEnum.adLockReadOnly
        Public ReadOnly Property Fields As New Fields
        Private Rows As List(Of Object())
        Private Pos As Integer

        Public Sub Open(ByVal Source As String, ByVal ActiveConnection As Connection, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional ByVal Options As Integer = -1)
            If Rows IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            If CursorType <> CursorTypeEnum.adOpenUnspecified Then Me.CursorType = CursorType
            If LockType <> LockTypeEnum.adLockUnspecified Then Me.LockType = LockType
            ActiveConnection.Run(Source, New List(Of Parameter), Me)
        End Sub

        ' A statement that returns no rows leaves the recordset closed, as in ADO.
        Friend Sub Load(ByVal R As IDataReader)
            Fields.Clear()
            If R.FieldCount = 0 Then Rows = Nothing : Return
            Dim Schema = R.GetSchemaTable()
            For I = 0 To R.FieldCount - 1
                Dim T = R.GetFieldType(I), S = Schema.Rows(I)
                ' adFldFixed 16, adFldUpdatable 4 (not for identity columns), adFldIsNullable + adFldMayBeNull 96.
                Fields.Add(New Field(Me, I, R.GetName(I), If(T Is GetType(String) OrElse T Is GetType(Byte()), 0, 16) +
                                     If(Flag(S, "IsAutoIncrement") OrElse Flag(S, "IsIdentity"), 0, 4) + If(Flag(S, "AllowDBNull"), 96, 0)))
            Next
            Rows = New List(Of Object())
            While R.Read()
                Dim V(R.FieldCount - 1) As Object
                R.GetValues(V)
                Rows.Add(V)
            End While
            Pos = 0
        End Sub

        Private Shared Function Flag(ByVal S As DataRow, ByVal Name As String) As Boolean
            Return S.Table.Columns.Contains(Name) AndAlso Not IsDBNull(S(Name)) AndAlso CBool(S(Name))
        End Function

        Private ReadOnly Property Data() As List(Of Object())
            Get
                If Rows Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
                Return Rows
            End Get
        End Property

        Public ReadOnly Property State() As Integer
            Get
                Return If(Rows Is Nothing, 0, 1)
            End Get
        End Property

        ' There is no MovePrevious here, so BOF is true only for an empty recordset.
        Public ReadOnly Property BOF() As Boolean
            Get
                Return Data.Count = 0
            End Get
        End Property

        Public ReadOnly Property EOF() As Boolean
            Get
                Return Pos >= Data.Count
            End Get
        End Property

        ''' <summary>
        ''' Always the full row count, unlike ADO, which gives -1 for a forward-only server cursor,
        ''' the default this recordset starts with.
        ''' </summary>
        Public ReadOnly Property RecordCount() As Integer
            Get
                Return Data.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Return Fields(Index)
            End Get
        End Property

        Public Sub MoveFirst()
            If Data IsNot Nothing Then Pos = 0
        End Sub

        Public Sub MoveNext()
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            Pos += 1
        End Sub

        Public Sub Close()
            If Data IsNot Nothing Then Rows = Nothing
        End Sub

        Friend Function Current(ByVal Index As Integer) As Object
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            Return Data(Pos)(Index)
        End Function
    End Class

    Public Class Fields
        Inherits List(Of Field)

        Default Public Overloads ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                If TypeOf Index IsNot String Then Return MyBase.Item(CInt(Index))
                For Each F In Me
                    If String.Equals(F.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return F
                Next
                Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly Owner As Recordset, Index As Integer
        Public ReadOnly Property Name As String
        Public ReadOnly Property Attributes As Integer

        Friend Sub New(ByVal Owner As Recordset, ByVal Index As Integer, ByVal Name As String, ByVal Attributes As Integer)
            Me.Owner = Owner : Me.Index = Index : Me.Name = Name : Me.Attributes = Attributes
        End Sub

        ''' <summary>
        ''' Value has no setter, unlike ADO, where a field can be assigned and the row saved with
        ''' Update. The recordset has no Update either.
        ''' </summary>
        Public ReadOnly Property Value() As Object
            Get
                Return Owner.Current(Index)
            End Get
        End Property
    End Class

    Public Class Command
        Public Property ActiveConnection As Connection
        Public Property CommandText As String = ""
        Public Property CommandType As CommandTypeEnum = CommandTypeEnum.adCmdUnknown
        Public ReadOnly Property Parameters As New Parameters

        ''' <summary>
        ''' Only Value is kept. Name, Type, Direction and Size are ignored, unlike ADO, which sets
        ''' them on the new Parameter, so values bind only by their place in the list.
        ''' </summary>
        Public Function CreateParameter(Optional ByVal Name As String = "", Optional ByVal Type As DataTypeEnum = 0, Optional ByVal Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput, Optional ByVal Size As Integer = 0, Optional ByVal Value As Object = Nothing) As Parameter
            Return New Parameter With {.Value = Value}
        End Function

        Public Function Execute() As Recordset
            Dim Rs As New Recordset
            ActiveConnection.Run(CommandText, Parameters, Rs)
            Return Rs
        End Function
    End Class

    Public Class Parameters
        Inherits List(Of Parameter)

        Public Sub Append(ByVal Item As Parameter)
            Add(Item)
        End Sub
    End Class

    Public Class Parameter
        Public Property Value As Object
    End Class

End Namespace
