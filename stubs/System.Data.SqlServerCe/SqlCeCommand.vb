' Stands in for SQL Server Compact 4.0 (System.Data.SqlServerCe.SqlCeCommand). Each time it runs, the
' SQL CE text is translated for SQLite (SqlCeDialect) and run as a Mono.Data.Sqlite command on the
' connection's SQLite connection, with the parameters handed over by name.

Public NotInheritable Class SqlCeCommand
    Inherits DbCommand
    Implements ICloneable

    Private _commandText As String = ""
    Private _connection As SqlCeConnection
    Private _transaction As SqlCeTransaction
    Private _parameters As New SqlCeParameterCollection
    Private _commandType As CommandType = CommandType.Text
    Private _commandTimeout As Integer
    Private _updatedRowSource As UpdateRowSource = UpdateRowSource.Both
    Private _designTimeVisible As Boolean = True

    Public Sub New()
    End Sub

    Public Sub New(ByVal commandText As String)
        _commandText = If(commandText, "")
    End Sub

    Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
        Me.New(commandText)
        _connection = connection
    End Sub

    Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection, ByVal transaction As SqlCeTransaction)
        Me.New(commandText, connection)
        _transaction = transaction
    End Sub

    Public Overrides Property CommandText As String
        Get
            Return _commandText
        End Get
        Set(ByVal value As String)
            _commandText = If(value, "")
        End Set
    End Property

    Public Overrides Property CommandTimeout As Integer
        Get
            Return _commandTimeout
        End Get
        Set(ByVal value As Integer)
            _commandTimeout = value
        End Set
    End Property

    Public Overrides Property CommandType As CommandType
        Get
            Return _commandType
        End Get
        Set(ByVal value As CommandType)
            If value <> CommandType.Text Then Throw New ArgumentException("Only CommandType.Text is supported.")
            _commandType = value
        End Set
    End Property

    Public Shadows Property Connection As SqlCeConnection
        Get
            Return _connection
        End Get
        Set(ByVal value As SqlCeConnection)
            _connection = value
        End Set
    End Property

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return _connection
        End Get
        Set(ByVal value As DbConnection)
            _connection = DirectCast(value, SqlCeConnection)
        End Set
    End Property

    Public Shadows Property Transaction As SqlCeTransaction
        Get
            Return _transaction
        End Get
        Set(ByVal value As SqlCeTransaction)
            _transaction = value
        End Set
    End Property

    Protected Overrides Property DbTransaction As DbTransaction
        Get
            Return _transaction
        End Get
        Set(ByVal value As DbTransaction)
            _transaction = DirectCast(value, SqlCeTransaction)
        End Set
    End Property

    Public Shadows ReadOnly Property Parameters As SqlCeParameterCollection
        Get
            Return _parameters
        End Get
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return _parameters
        End Get
    End Property

    Public Overrides Property UpdatedRowSource As UpdateRowSource
        Get
            Return _updatedRowSource
        End Get
        Set(ByVal value As UpdateRowSource)
            _updatedRowSource = value
        End Set
    End Property

    Public Overrides Property DesignTimeVisible As Boolean
        Get
            Return _designTimeVisible
        End Get
        Set(ByVal value As Boolean)
            _designTimeVisible = value
        End Set
    End Property

    Public Shadows Function CreateParameter() As SqlCeParameter
        Return New SqlCeParameter
    End Function

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return CreateParameter()
    End Function

    Public Overrides Sub Prepare()
        ' SQLite prepares each statement when it runs; this only checks that it can run.
        checkConnection()
    End Sub

    Public Overrides Sub Cancel()
        ' SQL Server Compact does not cancel a running command either.
    End Sub

    Private Sub checkConnection()
        If _connection Is Nothing Then Throw New InvalidOperationException("The Connection property has not been set.")
        If _connection.State <> ConnectionState.Open Then Throw New InvalidOperationException("ExecuteReader requires an open and available Connection. The connection's current state is " & _connection.State.ToString & ".")
    End Sub

    ''' <summary>The SQLite text of this command.</summary>
    Friend Function getSqliteText() As String
        Return SqlCeDialect.translate(_commandText, AddressOf isStringParameter)
    End Function

    Private Function isStringParameter(ByVal name As String) As Boolean
        Dim i As Integer = _parameters.IndexOf(name)
        Return i >= 0 AndAlso _parameters(i).isString
    End Function

    Private Function createInner(ByVal sqliteText As String, Optional ByVal isWrite As Boolean = False) As SqliteCommand
        checkConnection()
        If isWrite OrElse SqlCeDialect.isWrite(sqliteText) Then _connection.readAheadReaders()
        Dim c As SqliteCommand = _connection.Inner.CreateCommand
        c.CommandText = sqliteText
        If _commandTimeout > 0 Then c.CommandTimeout = _commandTimeout
        For Each p As SqlCeParameter In _parameters
            c.Parameters.Add(p.toSqlite)
        Next
        Return c
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Using c As SqliteCommand = createInner(getSqliteText, True)
            Try
                Return c.ExecuteNonQuery
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message, ex)
            End Try
        End Using
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Using r As SqlCeDataReader = ExecuteReader()
            If r.Read AndAlso r.FieldCount > 0 Then Return r.GetValue(0)
        End Using
        Return Nothing
    End Function

    Public Shadows Function ExecuteReader() As SqlCeDataReader
        Return ExecuteReader(CommandBehavior.Default)
    End Function

    Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As SqlCeDataReader
        Dim c As SqliteCommand = createInner(getSqliteText)
        Try
            Return New SqlCeDataReader(_connection, c, c.ExecuteReader, behavior)
        Catch ex As SqliteException
            c.Dispose()
            Throw New SqlCeException(ex.Message, ex)
        End Try
    End Function

    Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
        Return ExecuteReader(behavior)
    End Function

    ''' <summary>
    ''' A result set over the select. Updatable needs a select from one table: the rowid of that table
    ''' is read with each row so that Update can find the row again.
    ''' </summary>
    Public Function ExecuteResultSet(ByVal options As ResultSetOptions) As SqlCeResultSet
        Dim text As String = getSqliteText()
        Dim table As String = ""
        If (options And ResultSetOptions.Updatable) <> 0 Then
            Dim qualifier As String = ""
            If Not SqlCeDialect.getSelectTable(text, table, qualifier) Then Throw New InvalidOperationException("An updatable result set needs a SELECT from one table.")
            text = SqlCeDialect.insertAfterSelect(text, qualifier & ".rowid AS " & SqlCeResultSet.RowIdColumn & ",")
        End If
        Dim c As SqliteCommand = createInner(text)
        Try
            Return New SqlCeResultSet(_connection, c, c.ExecuteReader, options, table)
        Catch ex As SqliteException
            c.Dispose()
            Throw New SqlCeException(ex.Message, ex)
        End Try
    End Function

    Public Function Clone() As Object Implements ICloneable.Clone
        Dim c As New SqlCeCommand(_commandText, _connection, _transaction)
        c._commandTimeout = _commandTimeout
        c._updatedRowSource = _updatedRowSource
        c._designTimeVisible = _designTimeVisible
        For Each p As SqlCeParameter In _parameters
            c._parameters.Add(DirectCast(p.Clone, SqlCeParameter))
        Next
        Return c
    End Function

End Class
