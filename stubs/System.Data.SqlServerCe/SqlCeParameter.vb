' Stands in for SQL Server Compact 4.0 (System.Data.SqlServerCe.SqlCeParameter and
' SqlCeParameterCollection). A parameter keeps its SqlDbType/DbType, size and value and is handed to
' SQLite as a Mono.Data.Sqlite parameter when the command runs. Without a type set, the type follows
' the value, as with AddWithValue.
Imports System.Collections

Public NotInheritable Class SqlCeParameter
    Inherits DbParameter
    Implements ICloneable

    Private _name As String = ""
    Private _value As Object
    Private _dbType As DbType = DbType.String
    Private _typeSet As Boolean
    Private _size As Integer
    Private _direction As ParameterDirection = ParameterDirection.Input
    Private _isNullable As Boolean
    Private _sourceColumn As String = ""
    Private _sourceVersion As DataRowVersion = DataRowVersion.Current
    Private _sourceColumnNullMapping As Boolean

    Public Sub New()
    End Sub

    Public Sub New(ByVal parameterName As String, ByVal value As Object)
        _name = parameterName
        _value = value
    End Sub

    Public Sub New(ByVal parameterName As String, ByVal dbType As SqlDbType)
        _name = parameterName
        SqlDbType = dbType
    End Sub

    Public Sub New(ByVal parameterName As String, ByVal dbType As SqlDbType, ByVal size As Integer)
        Me.New(parameterName, dbType)
        _size = size
    End Sub

    Public Overrides Property ParameterName As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = If(value, "")
        End Set
    End Property

    Public Overrides Property Value As Object
        Get
            Return _value
        End Get
        Set(ByVal value As Object)
            _value = value
        End Set
    End Property

    Public Overrides Property DbType As DbType
        Get
            If _typeSet Then Return _dbType
            Return inferDbType(_value)
        End Get
        Set(ByVal value As DbType)
            _dbType = value
            _typeSet = True
        End Set
    End Property

    Public Property SqlDbType As SqlDbType
        Get
            Select Case DbType
                Case DbType.Int32 : Return SqlDbType.Int
                Case DbType.Int16 : Return SqlDbType.SmallInt
                Case DbType.Byte : Return SqlDbType.TinyInt
                Case DbType.Int64 : Return SqlDbType.BigInt
                Case DbType.Boolean : Return SqlDbType.Bit
                Case DbType.Double : Return SqlDbType.Float
                Case DbType.Single : Return SqlDbType.Real
                Case DbType.Decimal : Return SqlDbType.Decimal
                Case DbType.Currency : Return SqlDbType.Money
                Case DbType.DateTime, DbType.Date, DbType.DateTime2 : Return SqlDbType.DateTime
                Case DbType.Binary : Return SqlDbType.VarBinary
                Case DbType.Guid : Return SqlDbType.UniqueIdentifier
                Case DbType.StringFixedLength, DbType.AnsiStringFixedLength : Return SqlDbType.NChar
            End Select
            Return SqlDbType.NVarChar
        End Get
        Set(ByVal value As SqlDbType)
            Select Case value
                Case SqlDbType.Int : DbType = DbType.Int32
                Case SqlDbType.SmallInt : DbType = DbType.Int16
                Case SqlDbType.TinyInt : DbType = DbType.Byte
                Case SqlDbType.BigInt : DbType = DbType.Int64
                Case SqlDbType.Bit : DbType = DbType.Boolean
                Case SqlDbType.Float : DbType = DbType.Double
                Case SqlDbType.Real : DbType = DbType.Single
                Case SqlDbType.Decimal : DbType = DbType.Decimal
                Case SqlDbType.Money, SqlDbType.SmallMoney : DbType = DbType.Currency
                Case SqlDbType.DateTime, SqlDbType.SmallDateTime, SqlDbType.Date, SqlDbType.DateTime2 : DbType = DbType.DateTime
                Case SqlDbType.Image, SqlDbType.VarBinary, SqlDbType.Binary, SqlDbType.Timestamp : DbType = DbType.Binary
                Case SqlDbType.UniqueIdentifier : DbType = DbType.Guid
                Case SqlDbType.NChar, SqlDbType.Char : DbType = DbType.StringFixedLength
                Case Else : DbType = DbType.String
            End Select
        End Set
    End Property

    Public Overrides Sub ResetDbType()
        _typeSet = False
    End Sub

    Public Overrides Property Size As Integer
        Get
            Return _size
        End Get
        Set(ByVal value As Integer)
            _size = value
        End Set
    End Property

    Public Overrides Property Direction As ParameterDirection
        Get
            Return _direction
        End Get
        Set(ByVal value As ParameterDirection)
            _direction = value
        End Set
    End Property

    Public Overrides Property IsNullable As Boolean
        Get
            Return _isNullable
        End Get
        Set(ByVal value As Boolean)
            _isNullable = value
        End Set
    End Property

    Public Overrides Property SourceColumn As String
        Get
            Return _sourceColumn
        End Get
        Set(ByVal value As String)
            _sourceColumn = If(value, "")
        End Set
    End Property

    Public Overrides Property SourceColumnNullMapping As Boolean
        Get
            Return _sourceColumnNullMapping
        End Get
        Set(ByVal value As Boolean)
            _sourceColumnNullMapping = value
        End Set
    End Property

    Public Overrides Property SourceVersion As DataRowVersion
        Get
            Return _sourceVersion
        End Get
        Set(ByVal value As DataRowVersion)
            _sourceVersion = value
        End Set
    End Property

    Private Shared Function inferDbType(ByVal v As Object) As DbType
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DbType.String
        If TypeOf v Is [Enum] Then v = Convert.ChangeType(v, [Enum].GetUnderlyingType(v.GetType()))
        Select Case Type.GetTypeCode(v.GetType())
            Case TypeCode.Boolean : Return DbType.Boolean
            Case TypeCode.Byte : Return DbType.Byte
            Case TypeCode.SByte, TypeCode.Int16 : Return DbType.Int16
            Case TypeCode.UInt16, TypeCode.Int32 : Return DbType.Int32
            Case TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64 : Return DbType.Int64
            Case TypeCode.Single : Return DbType.Single
            Case TypeCode.Double : Return DbType.Double
            Case TypeCode.Decimal : Return DbType.Decimal
            Case TypeCode.DateTime : Return DbType.DateTime
        End Select
        If TypeOf v Is Byte() Then Return DbType.Binary
        If TypeOf v Is Guid Then Return DbType.Guid
        Return DbType.String
    End Function

    ''' <summary>True when the value bound will be text (used for + as string concatenation).</summary>
    Friend ReadOnly Property isString As Boolean
        Get
            Dim t As DbType = DbType
            Return (t = DbType.String OrElse t = DbType.StringFixedLength OrElse t = DbType.AnsiString OrElse t = DbType.AnsiStringFixedLength) AndAlso TypeOf _value Is String
        End Get
    End Property

    ''' <summary>The Mono.Data.Sqlite parameter bound when the command runs.</summary>
    Friend Function toSqlite() As SqliteParameter
        Dim name As String = _name
        If name <> "" AndAlso Not (name.StartsWith("@") OrElse name.StartsWith(":") OrElse name.StartsWith("$")) Then name = "@" & name
        Dim v As Object = _value
        Dim t As DbType = DbType
        If v Is Nothing Then v = DBNull.Value
        If TypeOf v Is [Enum] Then v = Convert.ChangeType(v, [Enum].GetUnderlyingType(v.GetType()))
        If Not TypeOf v Is DBNull Then
            ' the value is stored as the declared type, as SQL CE converts it
            Select Case t
                Case DbType.Boolean : v = Convert.ToBoolean(v)
                Case DbType.Byte : v = Convert.ToByte(v)
                Case DbType.Int16 : v = Convert.ToInt16(v)
                Case DbType.Int32 : v = Convert.ToInt32(v)
                Case DbType.Int64 : v = Convert.ToInt64(v)
                Case DbType.Double : v = Convert.ToDouble(v)
                Case DbType.Single : v = Convert.ToSingle(v)
                Case DbType.Decimal, DbType.Currency
                    v = Convert.ToDecimal(v)
                    t = DbType.Decimal
                Case DbType.DateTime, DbType.Date, DbType.DateTime2
                    ' one text format for every date, so that dates compare as text
                    v = Convert.ToDateTime(v)
                    t = DbType.DateTime
                Case DbType.String, DbType.StringFixedLength, DbType.AnsiString, DbType.AnsiStringFixedLength
                    t = DbType.String
                    If TypeOf v Is Byte() Then
                        t = DbType.Binary
                    ElseIf TypeOf v Is Boolean Then
                        v = If(CBool(v), 1, 0)
                        t = DbType.Int32
                    ElseIf Not TypeOf v Is String Then
                        v = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
                    End If
            End Select
        End If
        Dim p As New SqliteParameter(name, t)
        p.Value = v
        p.Direction = _direction
        Return p
    End Function

    Public Function Clone() As Object Implements ICloneable.Clone
        Return MemberwiseClone()
    End Function

End Class

Public NotInheritable Class SqlCeParameterCollection
    Inherits DbParameterCollection

    Private ReadOnly _items As New List(Of SqlCeParameter)

    Friend Sub New()
    End Sub

    Public Overloads Function Add(ByVal parameterName As String, ByVal type As SqlDbType) As SqlCeParameter
        Return Add(New SqlCeParameter(parameterName, type))
    End Function

    Public Overloads Function Add(ByVal parameterName As String, ByVal type As SqlDbType, ByVal size As Integer) As SqlCeParameter
        Return Add(New SqlCeParameter(parameterName, type, size))
    End Function

    Public Overloads Function Add(ByVal value As SqlCeParameter) As SqlCeParameter
        _items.Add(value)
        Return value
    End Function

    Public Overrides Function Add(ByVal value As Object) As Integer
        _items.Add(DirectCast(value, SqlCeParameter))
        Return _items.Count - 1
    End Function

    Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As SqlCeParameter
        Return Add(New SqlCeParameter(parameterName, value))
    End Function

    Public Overrides Sub AddRange(ByVal values As Array)
        For Each v As Object In values
            Add(v)
        Next
    End Sub

    Default Public Shadows Property Item(ByVal index As Integer) As SqlCeParameter
        Get
            Return _items(index)
        End Get
        Set(ByVal value As SqlCeParameter)
            _items(index) = value
        End Set
    End Property

    Default Public Shadows Property Item(ByVal parameterName As String) As SqlCeParameter
        Get
            Dim i As Integer = IndexOf(parameterName)
            If i < 0 Then Throw New IndexOutOfRangeException("No parameter named " & parameterName & ".")
            Return _items(i)
        End Get
        Set(ByVal value As SqlCeParameter)
            SetParameter(parameterName, value)
        End Set
    End Property

    Public Overrides ReadOnly Property Count As Integer
        Get
            Return _items.Count
        End Get
    End Property

    Public Overrides ReadOnly Property SyncRoot As Object
        Get
            Return _items
        End Get
    End Property

    Public Overrides ReadOnly Property IsFixedSize As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property IsReadOnly As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property IsSynchronized As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Sub Clear()
        _items.Clear()
    End Sub

    Public Overrides Function Contains(ByVal value As Object) As Boolean
        Return _items.Contains(TryCast(value, SqlCeParameter))
    End Function

    Public Overrides Function Contains(ByVal value As String) As Boolean
        Return IndexOf(value) >= 0
    End Function

    Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
        CType(_items, ICollection).CopyTo(array, index)
    End Sub

    Public Overrides Function GetEnumerator() As IEnumerator
        Return _items.GetEnumerator
    End Function

    Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
        Return _items(index)
    End Function

    Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
        Return Item(parameterName)
    End Function

    Public Overrides Function IndexOf(ByVal value As Object) As Integer
        Return _items.IndexOf(TryCast(value, SqlCeParameter))
    End Function

    ''' <summary>Names match without case and with or without the leading @.</summary>
    Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
        Dim n As String = If(parameterName, "").TrimStart("@"c)
        For i As Integer = 0 To _items.Count - 1
            If String.Equals(_items(i).ParameterName.TrimStart("@"c), n, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
        _items.Insert(index, DirectCast(value, SqlCeParameter))
    End Sub

    Public Overrides Sub Remove(ByVal value As Object)
        _items.Remove(DirectCast(value, SqlCeParameter))
    End Sub

    Public Overrides Sub RemoveAt(ByVal index As Integer)
        _items.RemoveAt(index)
    End Sub

    Public Overrides Sub RemoveAt(ByVal parameterName As String)
        _items.RemoveAt(IndexOf(parameterName))
    End Sub

    Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
        _items(index) = DirectCast(value, SqlCeParameter)
    End Sub

    Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
        Dim i As Integer = IndexOf(parameterName)
        If i < 0 Then
            _items.Add(DirectCast(value, SqlCeParameter))
        Else
            _items(i) = DirectCast(value, SqlCeParameter)
        End If
    End Sub

End Class
