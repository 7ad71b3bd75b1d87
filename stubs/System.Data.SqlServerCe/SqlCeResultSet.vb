' Stands in for SQL Server Compact 4.0 (System.Data.SqlServerCe.SqlCeResultSet and ResultSetOptions).
' A result set is a reader. An updatable one reads its rows ahead together with each row's SQLite
' rowid, so that SetValue + Update write the current row back with "UPDATE table SET ... WHERE rowid"
' on the same connection while no statement of the select is still running. The select must read one
' table (SELECT ... FROM table [alias] ...), as SQL CE's updatable result sets also require.

<Flags>
Public Enum ResultSetOptions
    None = 0
    Updatable = 1
    Scrollable = 2
End Enum

Public NotInheritable Class SqlCeResultSet
    Inherits SqlCeDataReader

    Friend Const RowIdColumn As String = "__sqlce_rowid"

    Private ReadOnly _options As ResultSetOptions
    Private ReadOnly _table As String
    Private ReadOnly _changes As New Dictionary(Of Integer, Object)

    Friend Sub New(ByVal connection As SqlCeConnection, ByVal innerCommand As SqliteCommand, ByVal inner As SqliteDataReader, ByVal options As ResultSetOptions, ByVal table As String)
        MyBase.New(connection, innerCommand, inner, CommandBehavior.Default)
        _options = options
        _table = table
        If Updatable Then readAhead(1)
    End Sub

    Public ReadOnly Property Updatable As Boolean
        Get
            Return (_options And ResultSetOptions.Updatable) <> 0
        End Get
    End Property

    Public ReadOnly Property Scrollable As Boolean
        Get
            Return (_options And ResultSetOptions.Scrollable) <> 0
        End Get
    End Property

    Public Overrides Function Read() As Boolean
        ' values set but not written with Update are dropped when the result set moves on
        _changes.Clear()
        Return MyBase.Read()
    End Function

    ''' <summary>Sets a column of the current row; Update writes it.</summary>
    Public Sub SetValue(ByVal ordinal As Integer, ByVal value As Object)
        If Not Updatable Then Throw New InvalidOperationException("The result set is not updatable.")
        If _pos < 0 OrElse _pos >= _rows.Count Then Throw New InvalidOperationException("No current row.")
        If ordinal < 0 OrElse ordinal >= FieldCount Then Throw New IndexOutOfRangeException(ordinal.ToString)
        _changes(ordinal) = If(value, DBNull.Value)
    End Sub

    ''' <summary>Writes the values set on the current row back to the table.</summary>
    Public Sub Update()
        If Not Updatable Then Throw New InvalidOperationException("The result set is not updatable.")
        If _pos < 0 OrElse _pos >= _rows.Count Then Throw New InvalidOperationException("No current row.")
        If _changes.Count = 0 Then Return
        Dim conn As SqlCeConnection = Connection
        If conn Is Nothing Then Throw New InvalidOperationException("The result set is closed.")
        Dim row As Object() = _rows(_pos)
        Dim sql As New Text.StringBuilder("UPDATE " & _table & " SET ")
        Dim n As Integer = 0
        Using cmd As New SqlCeCommand("", conn)
            For Each kv As KeyValuePair(Of Integer, Object) In _changes
                If n > 0 Then sql.Append(", ")
                sql.Append("[" & GetName(kv.Key).Replace("]", "]]") & "] = @v" & n)
                cmd.Parameters.AddWithValue("@v" & n, kv.Value)
                n += 1
            Next
            sql.Append(" WHERE rowid = @rowid")
            cmd.Parameters.AddWithValue("@rowid", row(0))
            cmd.CommandText = sql.ToString
            cmd.ExecuteNonQuery()
        End Using
        For Each kv As KeyValuePair(Of Integer, Object) In _changes
            ' the row reads back as the column's type, as it would from the table
            Try
                row(kv.Key + _hidden) = Convert.ChangeType(kv.Value, GetFieldType(kv.Key), Globalization.CultureInfo.InvariantCulture)
            Catch ex As Exception
                row(kv.Key + _hidden) = kv.Value
            End Try
        Next
        _changes.Clear()
    End Sub

End Class
