' Stands in for SQL Server Compact 4.0 (System.Data.SqlServerCe.SqlCeConnection). The .sdf file is a
' SQLite database opened through Mono.Data.Sqlite. Of the SQL CE connection string only Data Source
' and Default Lock Timeout mean something here; Password, Persist Security Info, Max Database Size and
' the other SQL CE keywords are accepted and ignored. ConnectionString hands back the string as it was
' given, so callers that edit it (Max Database Size, the ";Persist..." tail) see their own keywords.
Imports System.IO

Public NotInheritable Class SqlCeConnection
    Inherits DbConnection

    Private _connectionString As String = ""
    Private _inner As SqliteConnection
    Private _dataSource As String = ""
    Private ReadOnly _readers As New List(Of SqlCeDataReader)
    Friend _transaction As SqlCeTransaction

    Shared Sub New()
        SqlCeEntityResources.install()
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(ByVal connectionString As String)
        Me.ConnectionString = connectionString
    End Sub

    Public Overrides Property ConnectionString As String
        Get
            Return _connectionString
        End Get
        Set(ByVal value As String)
            If State <> ConnectionState.Closed Then Throw New InvalidOperationException("The connection string cannot be changed while the connection is open.")
            _connectionString = If(value, "")
            _dataSource = getKey("Data Source")
        End Set
    End Property

    Public Overrides ReadOnly Property Database As String
        Get
            Return _dataSource
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return _dataSource
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            Return "4.0.8876.1"
        End Get
    End Property

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            If _inner Is Nothing Then Return ConnectionState.Closed
            Return _inner.State
        End Get
    End Property

    Friend ReadOnly Property Inner As SqliteConnection
        Get
            If State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is not open.")
            Return _inner
        End Get
    End Property

    Private Function getKey(ByVal key As String) As String
        Try
            Dim b As New DbConnectionStringBuilder
            b.ConnectionString = _connectionString
            Dim v As Object = Nothing
            If b.TryGetValue(key, v) Then Return CStr(v)
            If b.TryGetValue(key.Replace(" ", ""), v) Then Return CStr(v)
        Catch ex As ArgumentException
            Throw New ArgumentException("Format of the initialization string does not conform to specification: " & _connectionString, ex)
        End Try
        Return ""
    End Function

    ''' <summary>The file SQLite opens: |DataDirectory| expanded and Windows separators made native.</summary>
    Private Function getFilePath() As String
        Dim path As String = _dataSource.Trim
        If path.StartsWith("|DataDirectory|", StringComparison.OrdinalIgnoreCase) Then
            Dim dir As String = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)
            If String.IsNullOrEmpty(dir) Then dir = AppDomain.CurrentDomain.BaseDirectory
            path = System.IO.Path.Combine(dir, path.Substring("|DataDirectory|".Length).TrimStart("\"c, "/"c))
        End If
        If System.IO.Path.DirectorySeparatorChar = "/"c Then path = path.Replace("\"c, "/"c)
        Return path
    End Function

    Public Overrides Sub Open()
        If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
        If _dataSource.Trim = "" Then Throw New InvalidOperationException("The ConnectionString property has not been initialized.")
        Dim path As String = getFilePath()
        If Not File.Exists(path) Then
            Throw New SqlCeException("The database file cannot be found. Check the path to the database. [ Data Source = " & _dataSource & " ]", 25046)
        End If
        Dim b As New DbConnectionStringBuilder
        b("Data Source") = path
        b("FailIfMissing") = "True"
        ' WAL lets a reader stay open on one connection while another one writes, as SQL CE
        ' allowed (Mono.Data.Sqlite would set the journal back to Delete on every open otherwise);
        ' writers wait for each other up to the busy timeout instead of failing at once.
        b("Journal Mode") = "WAL"
        b("Page Size") = "4096"
        Dim c As New SqliteConnection(b.ConnectionString)
        Try
            c.Open()
            Dim timeout As Integer = 30000
            Dim lockTimeout As String = getKey("Default Lock Timeout")
            If lockTimeout <> "" Then Integer.TryParse(lockTimeout, timeout)
            Using cmd As SqliteCommand = c.CreateCommand
                cmd.CommandText = "PRAGMA busy_timeout = " & timeout
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As SqliteException
            c.Dispose()
            Throw New SqlCeException(ex.Message, ex)
        End Try
        _inner = c
        OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
    End Sub

    Public Overrides Sub Close()
        If _inner Is Nothing Then Return
        ' Closing the connection closes its readers, as in SQL CE.
        For Each r As SqlCeDataReader In openReaders()
            r.Close()
        Next
        If _transaction IsNot Nothing Then
            _transaction.Dispose()
            _transaction = Nothing
        End If
        Dim wasOpen As Boolean = (_inner.State = ConnectionState.Open)
        _inner.Dispose()
        _inner = Nothing
        If wasOpen Then OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
    End Sub

    Friend Sub addReader(ByVal r As SqlCeDataReader)
        SyncLock _readers
            _readers.Add(r)
        End SyncLock
    End Sub

    Friend Sub removeReader(ByVal r As SqlCeDataReader)
        SyncLock _readers
            _readers.Remove(r)
        End SyncLock
    End Sub

    Private Function openReaders() As SqlCeDataReader()
        SyncLock _readers
            Return _readers.ToArray
        End SyncLock
    End Function

    ''' <summary>Before this connection writes, its open readers read their rows ahead.</summary>
    Friend Sub readAheadReaders()
        For Each r As SqlCeDataReader In openReaders()
            r.readAhead(r._hidden)
        Next
    End Sub

    Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
        Throw New NotSupportedException("SQL Server Compact has one database per file; open another connection.")
    End Sub

    Public Shadows Function CreateCommand() As SqlCeCommand
        Return New SqlCeCommand("", Me)
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return CreateCommand()
    End Function

    Public Shadows Function BeginTransaction() As SqlCeTransaction
        Return BeginTransaction(IsolationLevel.ReadCommitted)
    End Function

    Public Shadows Function BeginTransaction(ByVal isolationLevel As IsolationLevel) As SqlCeTransaction
        If _transaction IsNot Nothing Then Throw New InvalidOperationException("SQL Server Compact does not support parallel transactions.")
        readAheadReaders()
        _transaction = New SqlCeTransaction(Me, Inner.BeginTransaction(), isolationLevel)
        Return _transaction
    End Function

    Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
        Return BeginTransaction(isolationLevel)
    End Function

    Protected Overrides ReadOnly Property DbProviderFactory As DbProviderFactory
        Get
            Return SqlCeProviderFactory.Instance
        End Get
    End Property

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then Close()
        MyBase.Dispose(disposing)
    End Sub

End Class
