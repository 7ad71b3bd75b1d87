' Stands in for SQL Server Compact 4.0 (System.Data.SqlServerCe.SqlCeDataReader). Rows come from a
' Mono.Data.Sqlite reader, or, for an updatable result set, from rows read ahead into memory.
' Values keep the column's declared type (int, smallint, tinyint, bit, datetime, nvarchar, image...);
' an integer computed by the query (COUNT(*), 1, MAX(...)) comes back as Integer, as in SQL CE, when it
' fits, where SQLite would give a Long.
Imports System.Collections

Public Class SqlCeDataReader
    Inherits DbDataReader

    Private _inner As SqliteDataReader
    Private _innerCommand As SqliteCommand
    Private _connection As SqlCeConnection
    Private _closeConnection As Boolean
    Private _closed As Boolean
    Private _recordsAffected As Integer = -1

    ' read-ahead rows (updatable result sets); the first _hidden columns are the stand-in's own
    Friend _rows As List(Of Object())
    Friend _pos As Integer = -1
    Friend _hidden As Integer
    Private _names As String()
    Private _typeNames As String()
    Private _types As Type()
    Private _hasRows As Boolean
    Private _onRow As Boolean

    Friend Sub New(ByVal connection As SqlCeConnection, ByVal innerCommand As SqliteCommand, ByVal inner As SqliteDataReader, ByVal behavior As CommandBehavior)
        _connection = connection
        _innerCommand = innerCommand
        _inner = inner
        _closeConnection = (behavior And CommandBehavior.CloseConnection) <> 0
        connection.addReader(Me)
    End Sub

    ''' <summary>
    ''' Reads the current row and every row after it into memory and lets SQLite go of the statement.
    ''' An updatable result set does this at once; an open reader does it before its connection
    ''' writes, because a write from a connection whose open select still holds an older snapshot of
    ''' the file (another connection wrote since) would wait and fail in WAL mode.
    ''' </summary>
    Friend Sub readAhead(ByVal hidden As Integer)
        If _inner Is Nothing OrElse _closed Then Return
        _hidden = hidden
        Dim n As Integer = _inner.FieldCount
        ReDim _names(n - 1)
        ReDim _typeNames(n - 1)
        ReDim _types(n - 1)
        For i As Integer = 0 To n - 1
            _names(i) = _inner.GetName(i)
            _typeNames(i) = _inner.GetDataTypeName(i)
            _types(i) = innerFieldType(i)
        Next
        _hasRows = _inner.HasRows
        _rows = New List(Of Object())
        _pos = -1
        If _onRow Then
            _rows.Add(innerRow(n))
            _pos = 0
        End If
        While _inner.Read
            _rows.Add(innerRow(n))
        End While
        If _rows.Count > 0 Then _hasRows = True
        _recordsAffected = _inner.RecordsAffected
        _inner.Close()
        _inner = Nothing
        _innerCommand.Dispose()
        _innerCommand = Nothing
    End Sub

    Private Function innerRow(ByVal n As Integer) As Object()
        Dim row(n - 1) As Object
        For i As Integer = 0 To n - 1
            row(i) = innerValue(i)
        Next
        Return row
    End Function

    Private Function innerValue(ByVal i As Integer) As Object
        If _inner.IsDBNull(i) Then Return DBNull.Value
        Dim v As Object = _inner.GetValue(i)
        If TypeOf v Is Long AndAlso String.IsNullOrEmpty(_inner.GetDataTypeName(i)) Then
            Dim l As Long = CLng(v)
            If l >= Integer.MinValue AndAlso l <= Integer.MaxValue Then Return CInt(l)
        End If
        Return v
    End Function

    Private Function innerFieldType(ByVal i As Integer) As Type
        Dim t As Type = _inner.GetFieldType(i)
        If t Is GetType(Long) AndAlso String.IsNullOrEmpty(_inner.GetDataTypeName(i)) Then Return GetType(Integer)
        Return t
    End Function

    Private Sub checkOpen()
        If _closed Then Throw New InvalidOperationException("The reader is closed.")
    End Sub

    Private Sub checkRow()
        checkOpen()
        If _rows IsNot Nothing AndAlso (_pos < 0 OrElse _pos >= _rows.Count) Then Throw New InvalidOperationException("No data exists for the row/column.")
    End Sub

    Public Overrides Function Read() As Boolean
        checkOpen()
        If _rows IsNot Nothing Then
            If _pos < _rows.Count Then _pos += 1
            Return _pos < _rows.Count
        End If
        _onRow = _inner.Read
        Return _onRow
    End Function

    Public Overrides Function NextResult() As Boolean
        checkOpen()
        If _rows IsNot Nothing Then Return False
        _onRow = False
        Return _inner.NextResult
    End Function

    Public Overrides ReadOnly Property HasRows As Boolean
        Get
            checkOpen()
            If _rows IsNot Nothing Then Return _hasRows
            Return _inner.HasRows
        End Get
    End Property

    Public Overrides ReadOnly Property FieldCount As Integer
        Get
            checkOpen()
            If _rows IsNot Nothing Then Return _names.Length - _hidden
            Return _inner.FieldCount
        End Get
    End Property

    Public Overrides ReadOnly Property Depth As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property IsClosed As Boolean
        Get
            Return _closed
        End Get
    End Property

    Public Overrides ReadOnly Property RecordsAffected As Integer
        Get
            If _inner IsNot Nothing Then Return _inner.RecordsAffected
            Return _recordsAffected
        End Get
    End Property

    Public Overrides Function GetName(ByVal ordinal As Integer) As String
        checkOpen()
        If _rows IsNot Nothing Then Return _names(ordinal + _hidden)
        Return _inner.GetName(ordinal)
    End Function

    ''' <summary>Column names match without case; the first column of that name wins.</summary>
    Public Overrides Function GetOrdinal(ByVal name As String) As Integer
        checkOpen()
        For i As Integer = 0 To FieldCount - 1
            If String.Equals(GetName(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Throw New IndexOutOfRangeException(name)
    End Function

    Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
        checkOpen()
        If _rows IsNot Nothing Then Return _typeNames(ordinal + _hidden)
        Return _inner.GetDataTypeName(ordinal)
    End Function

    Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
        checkOpen()
        If _rows IsNot Nothing Then Return _types(ordinal + _hidden)
        Return innerFieldType(ordinal)
    End Function

    Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
        checkRow()
        If _rows IsNot Nothing Then Return _rows(_pos)(ordinal + _hidden)
        Return innerValue(ordinal)
    End Function

    Public Overrides Function GetValues(ByVal values() As Object) As Integer
        Dim n As Integer = Math.Min(values.Length, FieldCount)
        For i As Integer = 0 To n - 1
            values(i) = GetValue(i)
        Next
        Return n
    End Function

    Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
        Return TypeOf GetValue(ordinal) Is DBNull
    End Function

    Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
        Get
            Return GetValue(ordinal)
        End Get
    End Property

    Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
        Get
            Return GetValue(GetOrdinal(name))
        End Get
    End Property

    Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
        Return Convert.ToBoolean(GetValue(ordinal))
    End Function

    Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
        Return Convert.ToByte(GetValue(ordinal))
    End Function

    Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
        Return Convert.ToChar(GetValue(ordinal))
    End Function

    Public Overrides Function GetDateTime(ByVal ordinal As Integer) As DateTime
        Return Convert.ToDateTime(GetValue(ordinal))
    End Function

    Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
        Return Convert.ToDecimal(GetValue(ordinal))
    End Function

    Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
        Return Convert.ToDouble(GetValue(ordinal))
    End Function

    Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
        Return Convert.ToSingle(GetValue(ordinal))
    End Function

    Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
        Dim v As Object = GetValue(ordinal)
        If TypeOf v Is Guid Then Return DirectCast(v, Guid)
        If TypeOf v Is Byte() Then Return New Guid(DirectCast(v, Byte()))
        Return New Guid(v.ToString)
    End Function

    Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
        Return Convert.ToInt16(GetValue(ordinal))
    End Function

    Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
        Return Convert.ToInt32(GetValue(ordinal))
    End Function

    Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
        Return Convert.ToInt64(GetValue(ordinal))
    End Function

    Public Overrides Function GetString(ByVal ordinal As Integer) As String
        Return Convert.ToString(GetValue(ordinal))
    End Function

    Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
        Dim b As Byte() = DirectCast(GetValue(ordinal), Byte())
        If buffer Is Nothing Then Return b.Length
        Dim n As Integer = CInt(Math.Max(0, Math.Min(length, b.Length - dataOffset)))
        Array.Copy(b, dataOffset, buffer, bufferOffset, n)
        Return n
    End Function

    Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
        Dim s As String = GetString(ordinal)
        If buffer Is Nothing Then Return s.Length
        Dim n As Integer = CInt(Math.Max(0, Math.Min(length, s.Length - dataOffset)))
        s.CopyTo(CInt(dataOffset), buffer, bufferOffset, n)
        Return n
    End Function

    Public Overrides Function GetSchemaTable() As DataTable
        checkOpen()
        Dim t As New DataTable("SchemaTable")
        t.Columns.Add("ColumnName", GetType(String))
        t.Columns.Add("ColumnOrdinal", GetType(Integer))
        t.Columns.Add("DataType", GetType(Type))
        t.Columns.Add("DataTypeName", GetType(String))
        For i As Integer = 0 To FieldCount - 1
            t.Rows.Add(GetName(i), i, GetFieldType(i), GetDataTypeName(i))
        Next
        Return t
    End Function

    Public Overrides Function GetEnumerator() As IEnumerator
        Return New DbEnumerator(Me, _closeConnection)
    End Function

    Public Overrides Sub Close()
        If _closed Then Return
        _closed = True
        If _inner IsNot Nothing Then
            _recordsAffected = _inner.RecordsAffected
            _inner.Close()
            _inner = Nothing
        End If
        If _innerCommand IsNot Nothing Then
            _innerCommand.Dispose()
            _innerCommand = Nothing
        End If
        If _connection IsNot Nothing Then
            _connection.removeReader(Me)
            If _closeConnection Then _connection.Close()
            _connection = Nothing
        End If
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then Close()
        MyBase.Dispose(disposing)
    End Sub

    Friend ReadOnly Property Connection As SqlCeConnection
        Get
            Return _connection
        End Get
    End Property

End Class
