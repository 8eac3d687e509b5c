' Stand-in for System.Data.OleDb (Mono has no OLE DB). It holds only the members the suite calls.
' "Provider=Microsoft.Jet.OLEDB.4.0" / "Microsoft.ACE.OLEDB.12.0": the Data Source file is a SQLite
' database, opened with Mono.Data.Sqlite. "PostgreSQL OLE DB Provider": PostgreSQL through Npgsql; the
' environment variables OLEDB_PG_HOST, OLEDB_PG_USER and OLEDB_PG_PASSWORD point the server the code
' names at this machine. Given SQL is run as written, but for the Jet syntax SQLite lacks.
Imports System.Data.Common
Imports System.Text.RegularExpressions

Namespace System.Data.OleDb

    Public Class OleDbException
        Inherits DbException

        ''' <summary>
        ''' Unlike System.Data.OleDb's exception, this one has no Errors collection; it only wraps
        ''' the SQLite or Npgsql error and its message.
        ''' </summary>
        Public Sub New(ByVal mensaje As String, ByVal interna As Exception)
            MyBase.New(mensaje, interna)
        End Sub
    End Class

    Public Class OleDbConnection
        Inherits DbConnection

        Private _cadena As String = ""
        Private _interna As DbConnection
        Private _esJet As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Friend ReadOnly Property Interna As DbConnection
            Get
                Return _interna
            End Get
        End Property

        Friend ReadOnly Property EsJet As Boolean
            Get
                Return _esJet
            End Get
        End Property

        Public Overrides Property ConnectionString As String
            Get
                Return _cadena
            End Get
            Set(value As String)
                _cadena = If(value, "")
                Dim claves = Partes()
                Dim proveedor As String = ValorDe(claves, "provider").ToLowerInvariant()
                ' The old connection is disposed even when it is open, whereas System.Data.OleDb
                ' refuses a new string on an open connection; any provider not naming postgresql
                ' opens a SQLite file.
                If _interna IsNot Nothing Then _interna.Dispose()
                If proveedor.Contains("postgresql") Then
                    _esJet = False
                    Dim pg As New Npgsql.NpgsqlConnectionStringBuilder()
                    pg.Host = If(Environment.GetEnvironmentVariable("OLEDB_PG_HOST"), ValorDe(claves, "server"))
                    Dim puerto As String = ValorDe(claves, "port")
                    If puerto <> "" Then pg.Port = CInt(puerto)
                    pg.Database = ValorDe(claves, "database")
                    pg.Username = If(Environment.GetEnvironmentVariable("OLEDB_PG_USER"), ValorDe(claves, "user id"))
                    pg.Password = If(Environment.GetEnvironmentVariable("OLEDB_PG_PASSWORD"), ValorDe(claves, "password"))
                    _interna = New Npgsql.NpgsqlConnection(pg.ConnectionString)
                Else
                    _esJet = True
                    Dim fichero As String = ValorDe(claves, "data source").Replace("\"c, IO.Path.DirectorySeparatorChar)
                    ' FailIfMissing makes Open fail on a missing file, as Jet does, rather than
                    ' SQLite creating an empty database.
                    _interna = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & fichero & ";FailIfMissing=True")
                End If
            End Set
        End Property

        Private Function Partes() As Dictionary(Of String, String)
            Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each trozo As String In _cadena.Split(";"c)
                Dim i As Integer = trozo.IndexOf("="c)
                If i > 0 Then d(trozo.Substring(0, i).Trim()) = trozo.Substring(i + 1).Trim()
            Next
            Return d
        End Function

        Private Shared Function ValorDe(ByVal d As Dictionary(Of String, String), ByVal clave As String) As String
            Dim v As String = Nothing
            If d.TryGetValue(clave, v) Then Return v
            Return ""
        End Function

        Public Overrides ReadOnly Property Database As String
            Get
                Return ValorDe(Partes(), "database")
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Dim claves = Partes()
                Return If(_esJet, ValorDe(claves, "data source"), ValorDe(claves, "server"))
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return _interna.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(_interna Is Nothing, ConnectionState.Closed, _interna.State)
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            _interna.ChangeDatabase(databaseName)
        End Sub

        Public Overrides Sub Open()
            Try
                ' Without a connection string _interna is Nothing, so this throws
                ' NullReferenceException, where System.Data.OleDb throws
                ' InvalidOperationException.
                _interna.Open()
            Catch ex As DbException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Sub

        Public Overrides Sub Close()
            If _interna IsNot Nothing Then _interna.Close()
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return _interna.BeginTransaction(isolationLevel)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _interna IsNot Nothing Then _interna.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly _comando As OleDbCommand

        Friend Sub New(ByVal comando As OleDbCommand)
            _comando = comando
        End Sub

        ' OLE DB parameters are positional: each "?" of the text takes the next value added.
        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As DbParameter
            Dim p As DbParameter = _comando.Interno.CreateParameter()
            p.ParameterName = "@p" & (_comando.Interno.Parameters.Count + 1)
            ' The given name is ignored and Nothing is sent as DBNull, where System.Data.OleDb
            ' keeps the name and rejects a parameter with no value.
            p.Value = If(value, DBNull.Value)
            _comando.Interno.Parameters.Add(p)
            Return p
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _comando.Interno.Parameters.Count
            End Get
        End Property
    End Class

    Public Class OleDbCommand
        Inherits DbCommand

        Private _conexion As OleDbConnection
        Private _texto As String = ""
        Private _interno As DbCommand
        Private ReadOnly _parametros As OleDbParameterCollection

        Public Sub New()
            Me.New("", Nothing)
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            _texto = cmdText
            _conexion = connection
            _parametros = New OleDbParameterCollection(Me)
        End Sub

        Friend ReadOnly Property Interno As DbCommand
            Get
                If _interno Is Nothing Then
                    ' The inner command is made from the connection's, so parameters can only be
                    ' added once a connection is set, unlike System.Data.OleDb.
                    _interno = _conexion.Interna.CreateCommand()
                End If
                Return _interno
            End Get
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _parametros
            End Get
        End Property

        Public Overrides Property CommandText As String
            Get
                Return _texto
            End Get
            Set(value As String)
                _texto = value
            End Set
        End Property

        Public Shadows Property Connection As OleDbConnection
            Get
                Return _conexion
            End Get
            Set(value As OleDbConnection)
                _conexion = value
                ' Dropping the inner command also drops every parameter added so far;
                ' System.Data.OleDb keeps them.
                _interno = Nothing
            End Set
        End Property

        ''' <summary>
        ''' These settings are stored but never passed to the inner command, so they have no effect
        ''' here, unlike in System.Data.OleDb.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _conexion
            End Get
            Set(value As DbConnection)
                Connection = DirectCast(value, OleDbConnection)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Interno.Parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Interno.Transaction
            End Get
            Set(value As DbTransaction)
                Interno.Transaction = value
            End Set
        End Property

        Public Overrides Sub Cancel()
            Interno.Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return Interno.CreateParameter()
        End Function

        Private Function Preparado() As DbCommand
            Dim c As DbCommand = Interno
            c.CommandText = Traducir(_texto, _conexion.EsJet)
            Return c
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Ejecutar(Function() Preparado().ExecuteReader()))
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return New OleDbDataReader(Ejecutar(Function() Preparado().ExecuteReader(behavior)))
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Ejecutar(Function() Preparado().ExecuteNonQuery())
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Return Ejecutar(Function() Preparado().ExecuteScalar())
        End Function

        Private Shared Function Ejecutar(Of T)(ByVal accion As Func(Of T)) As T
            Try
                Return accion()
            Catch ex As DbException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        ' The positional "?" outside quotes become @p1, @p2 ...; on a Jet file, the Jet syntax SQLite lacks
        ' (Yes/No and 'True'/'False' values, "ascending" / "descending", a column named cast, UPDATE ... AS T SET T.x,
        ' SQL Server's [base].[dbo].[tabla])
        ' is written in SQLite's own words.
        Friend Shared Function Traducir(ByVal sql As String, ByVal jet As Boolean) As String
            ' Jet's "UPDATE [t] AS T SET T.campo=..." : SQLite takes no alias in SET, so the alias is dropped.
            Dim conAlias As Match = Regex.Match(sql, "^\s*UPDATE\s+\S+\s+AS\s+(\w+)\s+SET\s", RegexOptions.IgnoreCase)
            ' The capturing group keeps each quoted literal at an odd index: "a=? AND b='it''s ?'"
            ' splits into "a=? AND b=", "'it''s ?'" and "", so only the even pieces are rewritten
            ' and the quoted ? stays.
            Dim trozos() As String = Regex.Split(sql, "('(?:[^']|'')*')")
            Dim n As Integer = 0
            For i As Integer = 0 To trozos.Length - 1 Step 2
                Dim t As String = trozos(i)
                ' n runs across all pieces, so "x=? AND y='?' AND z=?" gives @p1 and @p2, the
                ' names AddWithValue gives in the order values are added.
                t = Regex.Replace(t, "\?", Function(m) "@p" & Threading.Interlocked.Increment(n))
                If jet AndAlso conAlias.Success Then
                    t = Regex.Replace(t, "\s+AS\s+" & conAlias.Groups(1).Value & "\s+SET\s", " SET ", RegexOptions.IgnoreCase)
                    ' For "UPDATE [t] AS T SET T.x=? WHERE T.id=?" this gives "UPDATE [t] SET
                    ' x=@p1 WHERE id=@p2".
                    t = Regex.Replace(t, "\b" & conAlias.Groups(1).Value & "\.", "", RegexOptions.IgnoreCase)
                End If
                If jet Then
                    ' Only a Yes or No right after = or <> is replaced: "activo = Yes" becomes
                    ' "activo = 1".
                    t = Regex.Replace(t, "(=|<>)\s*Yes\b", "$1 1", RegexOptions.IgnoreCase)
                    t = Regex.Replace(t, "(=|<>)\s*No\b", "$1 0", RegexOptions.IgnoreCase)
                    t = Regex.Replace(t, "\bascending\b", "ASC", RegexOptions.IgnoreCase)
                    t = Regex.Replace(t, "\bdescending\b", "DESC", RegexOptions.IgnoreCase)
                    ' A column named "cast" is a plain name in Jet and a keyword in SQLite.
                    t = Regex.Replace(t, "\bcast(\s*=)", "[cast]$1", RegexOptions.IgnoreCase)
                    ' SQL Server's three-part "[base].[dbo].[tabla]": a Jet file is one database, so the table is named alone.
                    t = Regex.Replace(t, "\[[^\]]*\]\.\[dbo\]\.", "")
                End If
                trozos(i) = t
            Next
            If jet Then
                ' Jet takes 'True' / 'False' text for a Yes/No value; SQLite keeps Yes/No as 1 / 0.
                For i As Integer = 1 To trozos.Length - 1 Step 2
                    ' Only a literal that is exactly 'True' or 'False', in any case, becomes 1 or
                    ' 0; 'True story' stays text.
                    If String.Equals(trozos(i), "'True'", StringComparison.OrdinalIgnoreCase) Then trozos(i) = "1"
                    If String.Equals(trozos(i), "'False'", StringComparison.OrdinalIgnoreCase) Then trozos(i) = "0"
                Next
            End If
            Return String.Concat(trozos)
        End Function
    End Class

    Public Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly _interno As DbDataReader

        Friend Sub New(ByVal interno As DbDataReader)
            _interno = interno
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return _interno.Depth
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return _interno.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return _interno.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return _interno.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return _interno.RecordsAffected
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return _interno(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return _interno(name)
            End Get
        End Property

        Public Overrides Sub Close()
            _interno.Close()
        End Sub
        Public Overrides Function Read() As Boolean
            Return _interno.Read()
        End Function
        Public Overrides Function NextResult() As Boolean
            Return _interno.NextResult()
        End Function
        Public Overrides Function GetSchemaTable() As DataTable
            Return _interno.GetSchemaTable()
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function
        Public Overrides Function GetName(ordinal As Integer) As String
            Return _interno.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(name As String) As Integer
            Return _interno.GetOrdinal(name)
        End Function
        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return _interno.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return _interno.GetFieldType(ordinal)
        End Function
        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return _interno.GetValue(ordinal)
        End Function
        Public Overrides Function GetValues(values() As Object) As Integer
            Return _interno.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return _interno.IsDBNull(ordinal)
        End Function
        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return _interno.GetBoolean(ordinal)
        End Function
        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return _interno.GetByte(ordinal)
        End Function
        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return _interno.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return _interno.GetChar(ordinal)
        End Function
        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return _interno.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return _interno.GetDateTime(ordinal)
        End Function
        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return _interno.GetDecimal(ordinal)
        End Function
        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return _interno.GetDouble(ordinal)
        End Function
        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return _interno.GetFloat(ordinal)
        End Function
        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return _interno.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return _interno.GetInt16(ordinal)
        End Function
        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return _interno.GetInt32(ordinal)
        End Function
        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return _interno.GetInt64(ordinal)
        End Function
        Public Overrides Function GetString(ordinal As Integer) As String
            Return _interno.GetString(ordinal)
        End Function
    End Class

    Public Class OleDbDataAdapter
        Inherits DbDataAdapter

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            MyBase.SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            MyBase.SelectCommand = selectCommand
        End Sub

        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property
    End Class

End Namespace
