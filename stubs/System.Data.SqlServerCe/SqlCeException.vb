' Stands in for SQL Server Compact 4.0 (System.Data.SqlServerCe.SqlCeException): what the stand-in
' throws when SQLite refuses a statement or the database file cannot be opened.

<Serializable>
Public NotInheritable Class SqlCeException
    Inherits DbException

    Private ReadOnly _nativeError As Integer

    Friend Sub New(ByVal message As String, ByVal nativeError As Integer)
        MyBase.New(message)
        _nativeError = nativeError
    End Sub

    Friend Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
        Dim se As SqliteException = TryCast(inner, SqliteException)
        If se IsNot Nothing Then _nativeError = se.ErrorCode
    End Sub

    ''' <summary>The engine's error number (SQL CE's for a missing file, SQLite's otherwise).</summary>
    Public ReadOnly Property NativeError As Integer
        Get
            Return _nativeError
        End Get
    End Property

End Class
