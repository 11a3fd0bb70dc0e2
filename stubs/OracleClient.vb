' Stand-in for the Oracle client library Oracle.ManagedDataAccess (ODP.NET managed): the classes of
' Oracle.ManagedDataAccess.Client that the program uses, built on System.Data.Common as the real
' ones are. They hand the work to PostgreSQL through Npgsql: OracleRewrite turns the SQL into
' PostgreSQL's, errors come back as OracleException ("ORA-nnnnn: ..."), every statement commits at once.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Npgsql
Imports NpgsqlTypes

Namespace Oracle.ManagedDataAccess.Client

    ''' <summary>
    ''' 接続. "Data Source=host[:port]/service;User Id=..;Password=..[;DBA Privilege=SYSDBA]"
    ''' → Npgsql Host, Port (1521), Database = service, Username in lower case. SYSDBA logs on as the user.
    ''' </summary>
    Public Class OracleConnection
        Inherits DbConnection
        Private mStr As String = ""
        Friend Np As NpgsqlConnection
        ''' <summary>The open reader; read into memory before another command runs (Npgsql allows one).</summary>
        Friend Reader As OracleDataReader

        Public Sub New()
        End Sub
        Public Sub New(connStr As String)
            ConnectionString = connStr
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return mStr
            End Get
            Set(value As String)
                mStr = If(value, "")
            End Set
        End Property
        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Key("Data Source")
            End Get
        End Property
        Public Overrides ReadOnly Property Database As String
            Get
                Return If(Np Is Nothing, "", Np.Database)
            End Get
        End Property
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return If(Np Is Nothing, "", Np.ServerVersion)
            End Get
        End Property
        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(Np Is Nothing, ConnectionState.Closed, Np.State)
            End Get
        End Property

        Private Function Key(k As String) As String
            Dim b As New DbConnectionStringBuilder(), v As Object = Nothing
            b.ConnectionString = mStr
            Return If(b.TryGetValue(k, v), CStr(v).Trim(), "")
        End Function

        Public Overrides Sub Open()
            Try
                ' Only the form host[:port]/service is parsed. A TNS alias or a (DESCRIPTION=...)
                ' descriptor, which ODP.NET resolves, is taken here as a host name.
                Dim d As Match = Regex.Match(DataSource, "^(?://)?([^:/]+)(?::(\d+))?(?:/(.*))?$")
                Dim b As New NpgsqlConnectionStringBuilder With {.Host = d.Groups(1).Value, .Port = If(d.Groups(2).Success, CInt(d.Groups(2).Value), 1521),
                    .Database = d.Groups(3).Value, .Username = Key("User Id").ToLowerInvariant(), .Password = Key("Password"), .Pooling = False,
                    .ApplicationName = AppDomain.CurrentDomain.FriendlyName}
                Np = New NpgsqlConnection(b.ToString())
                Np.Open()
            Catch ex As Exception
                Np = Nothing
                Throw OracleException.From(ex)
            End Try
        End Sub

        Public Overrides Sub Close()
            If Reader IsNot Nothing Then Reader.Close()
            If Np IsNot Nothing Then Np.Close()
            Np = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OracleCommand() With {.Connection = Me}
        End Function
        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            ' Transactions are not supported here, so BeginTransaction throws. ODP.NET's
            ' OracleConnection returns an OracleTransaction and leaves statements uncommitted
            ' until it is committed.
            Throw New NotSupportedException()
        End Function
        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException()
        End Sub
    End Class

    ''' <summary>
    ''' コマンド. Binds ":name" by name (BindByName) or by their order in the text.
    ''' </summary>
    Public Class OracleCommand
        Inherits DbCommand
        Private ReadOnly mParams As New OracleParameterCollection
        Private mCmd As NpgsqlCommand

        Public Sub New()
        End Sub
        Public Sub New(sql As String, Optional conn As OracleConnection = Nothing)
            CommandText = sql
            Connection = conn
        End Sub

        Public Overrides Property CommandText As String = ""
        Public Overrides Property CommandTimeout As Integer
        ''' <summary>
        ''' CommandType is never read in Run, so the text of a StoredProcedure command is sent as
        ''' plain SQL; ODP.NET calls the named procedure instead.
        ''' </summary>
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource
        Public Property BindByName As Boolean
        ''' <summary>Accepted; PostgreSQL returns long text whole.</summary>
        Public Property InitialLONGFetchSize As Integer
        Public Shadows Property Connection As OracleConnection
        Protected Overrides Property DbConnection As DbConnection
            Get
                Return Connection
            End Get
            Set(value As DbConnection)
                Connection = CType(value, OracleConnection)
            End Set
        End Property
        Protected Overrides Property DbTransaction As DbTransaction
        Public Shadows ReadOnly Property Parameters As OracleParameterCollection
            Get
                Return mParams
            End Get
        End Property
        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return mParams
            End Get
        End Property

        Public Overrides Sub Cancel()
            If mCmd IsNot Nothing Then mCmd.Cancel()
        End Sub
        Public Overrides Sub Prepare()
        End Sub
        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OracleParameter()
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Run(Function(c) c.ExecuteNonQuery())
        End Function
        Public Overrides Function ExecuteScalar() As Object
            Return Run(Function(c) OracleDataReader.Ora(c.ExecuteScalar()))
        End Function
        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return Run(Function(c) New OracleDataReader(c.ExecuteReader(behavior), Connection))
        End Function
        Public Shadows Function ExecuteReader() As OracleDataReader
            Return CType(ExecuteDbDataReader(CommandBehavior.Default), OracleDataReader)
        End Function

        '*******************************************************************************
        ' 機能：SQL を書き換え、バインド値を付けて Npgsql で実行する
        '*******************************************************************************
        Private Function Run(Of T)(f As Func(Of NpgsqlCommand, T)) As T
            If Connection Is Nothing OrElse Connection.Np Is Nothing Then Throw New InvalidOperationException("Connection must be open for this operation")
            If Connection.Np.State <> ConnectionState.Open Then Throw New OracleException(3114, "not connected to ORACLE")
            If Connection.Reader IsNot Nothing Then Connection.Reader.Buffer()
            Dim b As New List(Of String)
            mCmd = New NpgsqlCommand(OracleRewrite.ToPostgres(CommandText, b), Connection.Np) With {.CommandTimeout = CommandTimeout}
            For k As Integer = 0 To b.Count - 1
                Dim p As OracleParameter = If(BindByName, mParams.Find(b(k)), If(k < mParams.Count, mParams.At(k), Nothing))
                If p Is Nothing Then Throw New OracleException(1008, "not all variables bound")
                ' text goes untyped so that PostgreSQL takes the column's type, as Oracle converts
                mCmd.Parameters.Add(If(TypeOf p.Value Is String, New NpgsqlParameter("p" & k, NpgsqlDbType.Unknown) With {.Value = p.Value},
                                      New NpgsqlParameter("p" & k, If(p.Value, DBNull.Value))))
            Next
            Try
                Return f(mCmd)
            Catch ex As NpgsqlException
                Throw OracleException.From(ex)
            End Try
        End Function
    End Class

    Public Class OracleParameter
        Inherits DbParameter
        Public Sub New()
        End Sub
        Public Sub New(name As String, value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
        Public Overrides Property DbType As DbType
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object
        Public Overrides Sub ResetDbType()
            DbType = DbType.String
        End Sub
    End Class

    Public Class OracleParameterCollection
        Inherits DbParameterCollection
        Private ReadOnly L As New List(Of OracleParameter)

        Public Overloads Function Add(p As OracleParameter) As OracleParameter
            L.Add(p)
            Return p
        End Function
        Public Overloads Function Add(name As String, value As Object) As OracleParameter
            Return Add(New OracleParameter(name, value))
        End Function
        Public Overrides Function Add(value As Object) As Integer
            L.Add(CType(value, OracleParameter))
            Return L.Count - 1
        End Function
        Public Overrides Sub AddRange(values As Array)
            For Each v As Object In values
                Add(v)
            Next
        End Sub
        Friend Function At(i As Integer) As OracleParameter
            Return L(i)
        End Function
        Friend Function Find(name As String) As OracleParameter
            Dim i As Integer = IndexOf(name)
            Return If(i < 0, Nothing, L(i))
        End Function
        Public Overrides Function IndexOf(name As String) As Integer
            Return L.FindIndex(Function(p) String.Equals(p.ParameterName.TrimStart(":"c), name.TrimStart(":"c), StringComparison.OrdinalIgnoreCase))
        End Function
        Public Overrides Function IndexOf(value As Object) As Integer
            Return L.IndexOf(TryCast(value, OracleParameter))
        End Function
        Public Overrides Sub Clear()
            L.Clear()
        End Sub
        Public Overrides Function Contains(value As Object) As Boolean
            Return IndexOf(value) >= 0
        End Function
        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function
        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(L, ICollection).CopyTo(array, index)
        End Sub
        Public Overrides ReadOnly Property Count As Integer
            Get
                Return L.Count
            End Get
        End Property
        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return CType(L, ICollection).SyncRoot
            End Get
        End Property
        Public Overrides Function GetEnumerator() As IEnumerator
            Return L.GetEnumerator()
        End Function
        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return L(index)
        End Function
        Protected Overrides Function GetParameter(name As String) As DbParameter
            Return L(IndexOf(name))
        End Function
        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            L(index) = CType(value, OracleParameter)
        End Sub
        Protected Overrides Sub SetParameter(name As String, value As DbParameter)
            L(IndexOf(name)) = CType(value, OracleParameter)
        End Sub
        Public Overrides Sub Insert(index As Integer, value As Object)
            L.Insert(index, CType(value, OracleParameter))
        End Sub
        Public Overrides Sub Remove(value As Object)
            L.Remove(CType(value, OracleParameter))
        End Sub
        Public Overrides Sub RemoveAt(index As Integer)
            L.RemoveAt(index)
        End Sub
        Public Overrides Sub RemoveAt(name As String)
            L.RemoveAt(IndexOf(name))
        End Sub
    End Class

    ''' <summary>
    ''' データリーダー. Names PostgreSQL folded to lower case read back in upper case, as Oracle's;
    ''' integers read as Decimal, as Oracle's NUMBER.
    ''' </summary>
    Public Class OracleDataReader
        Inherits DbDataReader
        Private R As NpgsqlDataReader
        Private ReadOnly mConn As OracleConnection
        Private mRows As Queue(Of Object()), mRow As Object(), mNames As String(), mTypes As Type(), mClosed As Boolean, mAffected As Integer = -1

        Friend Sub New(r As NpgsqlDataReader, c As OracleConnection)
            Me.R = r
            mConn = c
            c.Reader = Me
            Meta()
        End Sub

        Private Sub Meta()
            ReDim mNames(R.FieldCount - 1), mTypes(R.FieldCount - 1)
            For i As Integer = 0 To R.FieldCount - 1
                Dim n As String = R.GetName(i), t As Type = R.GetFieldType(i)
                mNames(i) = If(n = n.ToLowerInvariant(), n.ToUpperInvariant(), n)
                mTypes(i) = If(t Is GetType(Short) OrElse t Is GetType(Integer) OrElse t Is GetType(Long), GetType(Decimal), t)
            Next
        End Sub

        Friend Shared Function Ora(v As Object) As Object
            Return If(TypeOf v Is Short OrElse TypeOf v Is Integer OrElse TypeOf v Is Long, CDec(v), v)
        End Function

        ''' <summary>Reads the remaining rows into memory and frees the connection.</summary>
        Friend Sub Buffer()
            mRows = New Queue(Of Object())
            Try
                While R.Read()
                    Dim a(R.FieldCount - 1) As Object
                    R.GetValues(a)
                    mRows.Enqueue(a)
                End While
            Catch ex As NpgsqlException
                Throw OracleException.From(ex)
            Finally
                Free()
            End Try
        End Sub

        Private Sub Free()
            If R Is Nothing Then Return
            R.Close()
            mAffected = R.RecordsAffected
            R = Nothing
            If mConn.Reader Is Me Then mConn.Reader = Nothing
        End Sub

        Public Overrides Function Read() As Boolean
            Try
                If mRows IsNot Nothing Then
                    mRow = If(mRows.Count > 0, mRows.Dequeue(), Nothing)
                ElseIf R IsNot Nothing AndAlso R.Read() Then
                    ReDim mRow(R.FieldCount - 1)
                    R.GetValues(mRow)
                Else
                    mRow = Nothing
                End If
            Catch ex As NpgsqlException
                Throw OracleException.From(ex)
            End Try
            Return mRow IsNot Nothing
        End Function

        Public Overrides Function NextResult() As Boolean
            If R Is Nothing OrElse Not R.NextResult() Then Return False
            Meta()
            Return True
        End Function

        Public Overrides Sub Close()
            Free()
            mRows = Nothing
            mClosed = True
        End Sub

        Public Overrides Function GetSchemaTable() As DataTable
            If R Is Nothing Then Return Nothing
            Dim t As DataTable = R.GetSchemaTable()
            For Each row As DataRow In t.Rows
                row("ColumnName") = mNames(CInt(row("ColumnOrdinal")))
                row("BaseCatalogName") = DBNull.Value
            Next
            Return t
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            Dim i As Integer = Array.IndexOf(mNames, name)
            If i < 0 Then i = Array.FindIndex(mNames, Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
            If i < 0 Then Throw New IndexOutOfRangeException(name)
            Return i
        End Function
        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property
        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return Ora(mRow(ordinal))
        End Function
        Public Overrides Function GetValues(values As Object()) As Integer
            Dim n As Integer = Math.Min(values.Length, FieldCount)
            For i As Integer = 0 To n - 1
                values(i) = GetValue(i)
            Next
            Return n
        End Function
        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return mRow(ordinal) Is DBNull.Value
        End Function
        Public Overrides Function GetName(ordinal As Integer) As String
            Return mNames(ordinal)
        End Function
        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return mTypes(ordinal)
        End Function
        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return mTypes(ordinal).Name
        End Function
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return If(mNames Is Nothing, 0, mNames.Length)
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                ' Once the rows are buffered, this counts only the rows not yet read, so it turns
                ' False after the last Read. ODP.NET keeps reporting whether the result had any
                ' rows at all.
                Return If(mRows IsNot Nothing, mRows.Count > 0, R IsNot Nothing AndAlso R.HasRows)
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return mClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return If(R Is Nothing, mAffected, R.RecordsAffected)
            End Get
        End Property
        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property
        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function
        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function
        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function
        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function
        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return Convert.ToDateTime(GetValue(ordinal))
        End Function
        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal))
        End Function
        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal))
        End Function
        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal))
        End Function
        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return CType(GetValue(ordinal), Guid)
        End Function
        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function
        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function
        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function
        Public Overrides Function GetString(ordinal As Integer) As String
            Return Convert.ToString(GetValue(ordinal))
        End Function
        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer As Byte(), bufferOffset As Integer, length As Integer) As Long
            ' GetBytes and GetChars always throw here; ODP.NET reads a chunk of a LOB or LONG
            ' column into the buffer and returns the count read.
            Throw New NotSupportedException()
        End Function
        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer As Char(), bufferOffset As Integer, length As Integer) As Long
            Throw New NotSupportedException()
        End Function
    End Class

    ''' <summary>
    ''' データアダプター. Update writes rows back with the commands of an OracleCommandBuilder.
    ''' </summary>
    Public Class OracleDataAdapter
        Inherits DbDataAdapter
        Public Event RowUpdating As EventHandler(Of RowUpdatingEventArgs)
        ''' <summary>Accepted; values keep their own types.</summary>
        Public ReadOnly Property SafeMapping As New Hashtable

        Public Sub New()
        End Sub
        Public Sub New(cmd As OracleCommand)
            SelectCommand = cmd
        End Sub
        Public Sub New(sql As String, conn As OracleConnection)
            SelectCommand = New OracleCommand(sql, conn)
        End Sub
        Protected Overrides Sub OnRowUpdating(value As RowUpdatingEventArgs)
            RaiseEvent RowUpdating(Me, value)
        End Sub
    End Class

    ''' <summary>
    ''' INSERT / UPDATE / DELETE of a single-table SELECT, on its key columns, with PostgreSQL's own
    ''' (quoted) names so that the upper-case column names of the DataTable still map.
    ''' </summary>
    Public Class OracleCommandBuilder
        Inherits DbCommandBuilder
        Public Sub New()
            QuotePrefix = """"
            QuoteSuffix = """"
        End Sub
        Public Sub New(adapter As OracleDataAdapter)
            Me.New()
            DataAdapter = adapter
        End Sub
        Protected Overrides Sub ApplyParameterInfo(p As DbParameter, row As DataRow, kind As System.Data.StatementType, where As Boolean)
        End Sub
        Protected Overrides Function GetParameterName(parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal
        End Function
        Protected Overrides Function GetParameterName(parameterName As String) As String
            Return parameterName
        End Function
        Protected Overrides Function GetParameterPlaceholder(parameterOrdinal As Integer) As String
            Return ":p" & parameterOrdinal
        End Function
        Protected Overrides Sub SetRowUpdatingHandler(adapter As DbDataAdapter)
            Dim a As OracleDataAdapter = CType(adapter, OracleDataAdapter)
            If adapter Is DataAdapter Then
                RemoveHandler a.RowUpdating, AddressOf Updating
            Else
                AddHandler a.RowUpdating, AddressOf Updating
            End If
        End Sub
        Private Sub Updating(sender As Object, e As RowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub
    End Class

    Public Class OracleError
        Public ReadOnly Property Number As Integer
        Public ReadOnly Property Message As String
        Friend Sub New(n As Integer, msg As String)
            Number = n
            Message = msg
        End Sub
    End Class

    Public Class OracleErrorCollection
        Inherits List(Of OracleError)
    End Class

    ''' <summary>
    ''' "ORA-nnnnn: text". PostgreSQL's SQLSTATE picks the number; SQLSTATE "Onnnn" (raised by the
    ''' rewritten statements) is ORA-0nnnn, a message "ORA-nnnnn: text" (raised by the dictionary) is
    ''' taken as it is; anything else is ORA-20000 with PostgreSQL's text.
    ''' </summary>
    Public NotInheritable Class OracleException
        Inherits DbException
        Private Shared ReadOnly Map As String() = {
            "28P01 28000|1017|invalid username/password; logon denied",
            "3D000|12514|TNS:listener does not currently know of service requested in connect descriptor",
            "42P01|942|table or view does not exist", "42703 42883|904|""{0}"": invalid identifier",
            "42601|933|SQL command not properly ended ({1})", "42P07 42710 42P06|955|name is already used by an existing object",
            "23505|1|unique constraint ({2}) violated", "23502|1400|cannot insert NULL into ({3})",
            "23503|2291|integrity constraint ({2}) violated - parent key not found", "42501|1031|insufficient privileges",
            "22001|12899|value too large for column ({1})", "22003|1438|value larger than specified precision allowed for this column",
            "22012|1476|divisor is equal to zero", "22P02|1722|invalid number ({1})", "57014|1013|user requested cancel of current operation",
            "57P01|28|your session has been killed"}
        Public ReadOnly Property Number As Integer
        Public ReadOnly Property Errors As New OracleErrorCollection

        Friend Sub New(n As Integer, text As String, Optional inner As Exception = Nothing)
            MyBase.New("ORA-" & n.ToString("00000") & ": " & text, inner)
            Number = n
            Errors.Add(New OracleError(n, Message))
        End Sub

        '*******************************************************************************
        ' 機能：Npgsql / PostgreSQL のエラーを Oracle のエラーにする
        '*******************************************************************************
        Friend Shared Function From(ex As Exception) As OracleException
            Dim pg As PostgresException = TryCast(ex, PostgresException)
            If pg Is Nothing Then
                Dim e As Exception = ex
                Do While e IsNot Nothing
                    Dim so As Net.Sockets.SocketException = TryCast(e, Net.Sockets.SocketException)
                    If so IsNot Nothing Then
                        Return If(so.SocketErrorCode = Net.Sockets.SocketError.ConnectionRefused, New OracleException(12541, "TNS:no listener", ex),
                                  New OracleException(12545, "Connect failed because target host or object does not exist", ex))
                    End If
                    If TypeOf e Is TimeoutException Then Return New OracleException(12170, "TNS:Connect timeout occurred", ex)
                    e = e.InnerException
                Loop
                If TypeOf ex Is ArgumentException Then Return New OracleException(12154, "TNS:could not resolve the connect identifier specified", ex)
                Return New OracleException(3113, "end-of-file on communication channel (" & ex.Message & ")", ex)
            End If
            If Regex.IsMatch(pg.SqlState, "^O\d{4}$") Then Return New OracleException(CInt(pg.SqlState.Substring(1)), pg.MessageText, ex)
            Dim o As Match = Regex.Match(pg.MessageText, "^ORA-(\d{5}): (.*)$", RegexOptions.Singleline)
            If o.Success Then Return New OracleException(CInt(o.Groups(1).Value), o.Groups(2).Value, ex)
            Dim m As String = Array.Find(Map, Function(s) s.Split("|"c)(0).Split(" "c).Contains(pg.SqlState))
            If m Is Nothing Then Return New OracleException(20000, pg.MessageText, ex)
            Dim f As String() = m.Split("|"c), up As Func(Of String, String) = Function(s) If(s, "").ToUpperInvariant()
            If pg.SqlState = "23503" AndAlso pg.MessageText.StartsWith("update or delete") Then f = {"", "2292", "integrity constraint ({2}) violated - child record found"}
            Return New OracleException(CInt(f(1)), String.Format(f(2), up(Regex.Match(pg.MessageText, "^(?:column|function) ""?(?:[\w$]+\.)?([^""( ]+)").Groups(1).Value),
                pg.MessageText, up(pg.SchemaName & "." & pg.ConstraintName), up("""" & pg.SchemaName & """.""" & pg.TableName & """.""" & pg.ColumnName & """")), ex)
        End Function
    End Class
End Namespace
