' Stands in for SQL Server Compact 4.0 (System.Data.SqlServerCe.SqlCeTransaction): a SQLite transaction
' on the connection. The program itself opens none; Entity Framework's SaveChanges does.

Public NotInheritable Class SqlCeTransaction
    Inherits DbTransaction

    Private _connection As SqlCeConnection
    Private _inner As SqliteTransaction
    Private ReadOnly _isolationLevel As IsolationLevel

    Friend Sub New(ByVal connection As SqlCeConnection, ByVal inner As SqliteTransaction, ByVal isolationLevel As IsolationLevel)
        _connection = connection
        _inner = inner
        _isolationLevel = isolationLevel
    End Sub

    Public Shadows ReadOnly Property Connection As SqlCeConnection
        Get
            Return _connection
        End Get
    End Property

    Protected Overrides ReadOnly Property DbConnection As DbConnection
        Get
            Return _connection
        End Get
    End Property

    Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
        Get
            Return _isolationLevel
        End Get
    End Property

    Public Overrides Sub Commit()
        If _inner Is Nothing Then Throw New InvalidOperationException("The transaction has already been committed or rolled back.")
        Try
            _inner.Commit()
        Catch ex As SqliteException
            Throw New SqlCeException(ex.Message, ex)
        Finally
            done()
        End Try
    End Sub

    Public Overrides Sub Rollback()
        If _inner Is Nothing Then Throw New InvalidOperationException("The transaction has already been committed or rolled back.")
        Try
            _inner.Rollback()
        Finally
            done()
        End Try
    End Sub

    Private Sub done()
        If _inner IsNot Nothing Then _inner.Dispose()
        _inner = Nothing
        If _connection IsNot Nothing AndAlso _connection._transaction Is Me Then _connection._transaction = Nothing
        _connection = Nothing
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' An open transaction that is disposed is rolled back.
        If disposing AndAlso _inner IsNot Nothing Then
            Try
                _inner.Rollback()
            Catch ex As Exception
            End Try
            done()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
