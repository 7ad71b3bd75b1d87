Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data.Objects
Imports System.Data.Objects.DataClasses
Imports System.Data.EntityClient
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

<Assembly: EdmSchemaAttribute("3f6b2a91-6c1e-4d8a-9b57-0e4c2d7a5f13")>

'''<summary>
'''No Metadata Documentation available.
'''</summary>
Public Partial Class mmvdbEntities
    Inherits ObjectContext
    
    '''<summary>
    '''Initializes a new mmvdbEntities object for the database chosen at run time (ezfpDBName).
    '''</summary>
    Public Sub New()
        MyBase.New(getEntityConnectionString(), "mmvdbEntities")
        MyBase.ContextOptions.LazyLoadingEnabled = true
        OnContextCreated()
    End Sub
    
    '''<summary>
    '''Initialize a new mmvdbEntities object.
    '''</summary>
    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "mmvdbEntities")
        MyBase.ContextOptions.LazyLoadingEnabled = true
        OnContextCreated()
    End Sub
    
    '''<summary>
    '''Initialize a new mmvdbEntities object.
    '''</summary>
    Public Sub New(ByVal connection As EntityConnection)
        MyBase.New(connection, "mmvdbEntities")
        MyBase.ContextOptions.LazyLoadingEnabled = true
        OnContextCreated()
    End Sub
    
    Partial Private Sub OnContextCreated()
    End Sub
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    Public ReadOnly Property configsettings() As ObjectSet(Of configsettings)
        Get
            If (_configsettings Is Nothing) Then
                _configsettings = MyBase.CreateObjectSet(Of configsettings)("configsettings")
            End If
            Return _configsettings
        End Get
    End Property
    Private _configsettings As ObjectSet(Of configsettings)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    Public ReadOnly Property keyword() As ObjectSet(Of keyword)
        Get
            If (_keyword Is Nothing) Then
                _keyword = MyBase.CreateObjectSet(Of keyword)("keyword")
            End If
            Return _keyword
        End Get
    End Property
    Private _keyword As ObjectSet(Of keyword)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    Public ReadOnly Property movies() As ObjectSet(Of movies)
        Get
            If (_movies Is Nothing) Then
                _movies = MyBase.CreateObjectSet(Of movies)("movies")
            End If
            Return _movies
        End Get
    End Property
    Private _movies As ObjectSet(Of movies)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    Public ReadOnly Property pictures() As ObjectSet(Of pictures)
        Get
            If (_pictures Is Nothing) Then
                _pictures = MyBase.CreateObjectSet(Of pictures)("pictures")
            End If
            Return _pictures
        End Get
    End Property
    Private _pictures As ObjectSet(Of pictures)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    Public ReadOnly Property savedsearches() As ObjectSet(Of savedsearches)
        Get
            If (_savedsearches Is Nothing) Then
                _savedsearches = MyBase.CreateObjectSet(Of savedsearches)("savedsearches")
            End If
            Return _savedsearches
        End Get
    End Property
    Private _savedsearches As ObjectSet(Of savedsearches)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    Public ReadOnly Property searchcriteria() As ObjectSet(Of searchcriteria)
        Get
            If (_searchcriteria Is Nothing) Then
                _searchcriteria = MyBase.CreateObjectSet(Of searchcriteria)("searchcriteria")
            End If
            Return _searchcriteria
        End Get
    End Property
    Private _searchcriteria As ObjectSet(Of searchcriteria)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    Public ReadOnly Property Slideshow() As ObjectSet(Of Slideshow)
        Get
            If (_Slideshow Is Nothing) Then
                _Slideshow = MyBase.CreateObjectSet(Of Slideshow)("Slideshow")
            End If
            Return _Slideshow
        End Get
    End Property
    Private _Slideshow As ObjectSet(Of Slideshow)
End Class

<Serializable(),  _
 EdmEntityTypeAttribute(NamespaceName:="mmvdbModel", Name:="configsettings"),  _
 DataContract(IsReference:=true)>  _
Public Class configsettings
    Inherits EntityObject
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property parameter() As String
        Get
            Return Me._parameter
        End Get
        Set
            If (Me._parameter <> value) Then
                Me.ReportPropertyChanging("parameter")
                Me._parameter = StructuralObject.SetValidValue(value, false)
                Me.ReportPropertyChanged("parameter")
            End If
        End Set
    End Property
    Private _parameter As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property value1() As String
        Get
            Return Me._value1
        End Get
        Set
            Me.ReportPropertyChanging("value1")
            Me._value1 = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("value1")
        End Set
    End Property
    Private _value1 As String
  
    '''<summary>
    '''Create a new configsettings object.
    '''</summary>
    '''<param name="parameter">Initial value of the parameter property.</param>
    Public Shared Function Createconfigsettings(parameter As String) As configsettings
        Dim configsettings As New configsettings()
        configsettings.parameter = parameter
        Return configsettings
    End Function
End Class


<Serializable(),  _
 EdmEntityTypeAttribute(NamespaceName:="mmvdbModel", Name:="keyword"),  _
 DataContract(IsReference:=true)>  _
Public Class keyword
    Inherits EntityObject
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property ID() As Integer
        Get
            Return Me._ID
        End Get
        Set
            If (Me._ID <> value) Then
                Me.ReportPropertyChanging("ID")
                Me._ID = StructuralObject.SetValidValue(value)
                Me.ReportPropertyChanged("ID")
            End If
        End Set
    End Property
    Private _ID As Integer
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property keyword1() As String
        Get
            Return Me._keyword1
        End Get
        Set
            Me.ReportPropertyChanging("keyword1")
            Me._keyword1 = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("keyword1")
        End Set
    End Property
    Private _keyword1 As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property type() As System.Nullable(Of Byte)
        Get
            Return Me._type
        End Get
        Set
            Me.ReportPropertyChanging("type")
            Me._type = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("type")
        End Set
    End Property
    Private _type As System.Nullable(Of Byte)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property remoteID() As System.Nullable(Of Integer)
        Get
            Return Me._remoteID
        End Get
        Set
            Me.ReportPropertyChanging("remoteID")
            Me._remoteID = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("remoteID")
        End Set
    End Property
    Private _remoteID As System.Nullable(Of Integer)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property GUID() As String
        Get
            Return Me._GUID
        End Get
        Set
            Me.ReportPropertyChanging("GUID")
            Me._GUID = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("GUID")
        End Set
    End Property
    Private _GUID As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property fullpath() As String
        Get
            Return Me._fullpath
        End Get
        Set
            Me.ReportPropertyChanging("fullpath")
            Me._fullpath = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("fullpath")
        End Set
    End Property
    Private _fullpath As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property filename() As String
        Get
            Return Me._filename
        End Get
        Set
            Me.ReportPropertyChanging("filename")
            Me._filename = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("filename")
        End Set
    End Property
    Private _filename As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property keytags() As String
        Get
            Return Me._keytags
        End Get
        Set
            Me.ReportPropertyChanging("keytags")
            Me._keytags = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("keytags")
        End Set
    End Property
    Private _keytags As String
  
    '''<summary>
    '''Create a new keyword object.
    '''</summary>
    '''<param name="id">Initial value of the ID property.</param>
    '''<param name="keyword1">Initial value of the keyword1 property.</param>
    Public Shared Function Createkeyword(id As Integer, keyword1 As String) As keyword
        Dim keyword As New keyword()
        keyword.ID = id
        keyword.keyword1 = keyword1
        Return keyword
    End Function
End Class

<Serializable(),  _
 EdmEntityTypeAttribute(NamespaceName:="mmvdbModel", Name:="movies"),  _
 DataContract(IsReference:=true)>  _
Public Class movies
    Inherits EntityObject
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property ID() As Integer
        Get
            Return Me._ID
        End Get
        Set
            If (Me._ID <> value) Then
                Me.ReportPropertyChanging("ID")
                Me._ID = StructuralObject.SetValidValue(value)
                Me.ReportPropertyChanged("ID")
            End If
        End Set
    End Property
    Private _ID As Integer
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property fullpath() As String
        Get
            Return Me._fullpath
        End Get
        Set
            Me.ReportPropertyChanging("fullpath")
            Me._fullpath = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("fullpath")
        End Set
    End Property
    Private _fullpath As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property filename() As String
        Get
            Return Me._filename
        End Get
        Set
            Me.ReportPropertyChanging("filename")
            Me._filename = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("filename")
        End Set
    End Property
    Private _filename As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property filesize() As System.Nullable(Of Double)
        Get
            Return Me._filesize
        End Get
        Set
            Me.ReportPropertyChanging("filesize")
            Me._filesize = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("filesize")
        End Set
    End Property
    Private _filesize As System.Nullable(Of Double)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property filedate() As System.Nullable(Of Date)
        Get
            Return Me._filedate
        End Get
        Set
            Me.ReportPropertyChanging("filedate")
            Me._filedate = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("filedate")
        End Set
    End Property
    Private _filedate As System.Nullable(Of Date)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property extension() As String
        Get
            Return Me._extension
        End Get
        Set
            Me.ReportPropertyChanging("extension")
            Me._extension = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("extension")
        End Set
    End Property
    Private _extension As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property width() As System.Nullable(Of Integer)
        Get
            Return Me._width
        End Get
        Set
            Me.ReportPropertyChanging("width")
            Me._width = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("width")
        End Set
    End Property
    Private _width As System.Nullable(Of Integer)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property height() As System.Nullable(Of Integer)
        Get
            Return Me._height
        End Get
        Set
            Me.ReportPropertyChanging("height")
            Me._height = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("height")
        End Set
    End Property
    Private _height As System.Nullable(Of Integer)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property kbps() As System.Nullable(Of Integer)
        Get
            Return Me._kbps
        End Get
        Set
            Me.ReportPropertyChanging("kbps")
            Me._kbps = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("kbps")
        End Set
    End Property
    Private _kbps As System.Nullable(Of Integer)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property length() As System.Nullable(Of Integer)
        Get
            Return Me._length
        End Get
        Set
            Me.ReportPropertyChanging("length")
            Me._length = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("length")
        End Set
    End Property
    Private _length As System.Nullable(Of Integer)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property lengthstring() As String
        Get
            Return Me._lengthstring
        End Get
        Set
            Me.ReportPropertyChanging("lengthstring")
            Me._lengthstring = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("lengthstring")
        End Set
    End Property
    Private _lengthstring As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property hasthumbs() As System.Nullable(Of Boolean)
        Get
            Return Me._hasthumbs
        End Get
        Set
            Me.ReportPropertyChanging("hasthumbs")
            Me._hasthumbs = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("hasthumbs")
        End Set
    End Property
    Private _hasthumbs As System.Nullable(Of Boolean)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property deleteit() As System.Nullable(Of Boolean)
        Get
            Return Me._deleteit
        End Get
        Set
            Me.ReportPropertyChanging("deleteit")
            Me._deleteit = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("deleteit")
        End Set
    End Property
    Private _deleteit As System.Nullable(Of Boolean)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property lastviewdate() As System.Nullable(Of Date)
        Get
            Return Me._lastviewdate
        End Get
        Set
            Me.ReportPropertyChanging("lastviewdate")
            Me._lastviewdate = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("lastviewdate")
        End Set
    End Property
    Private _lastviewdate As System.Nullable(Of Date)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property rating() As System.Nullable(Of Byte)
        Get
            Return Me._rating
        End Get
        Set
            Me.ReportPropertyChanging("rating")
            Me._rating = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("rating")
        End Set
    End Property
    Private _rating As System.Nullable(Of Byte)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property plays() As System.Nullable(Of Short)
        Get
            Return Me._plays
        End Get
        Set
            Me.ReportPropertyChanging("plays")
            Me._plays = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("plays")
        End Set
    End Property
    Private _plays As System.Nullable(Of Short)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property renamed() As System.Nullable(Of Boolean)
        Get
            Return Me._renamed
        End Get
        Set
            Me.ReportPropertyChanging("renamed")
            Me._renamed = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("renamed")
        End Set
    End Property
    Private _renamed As System.Nullable(Of Boolean)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property addedDate() As System.Nullable(Of Date)
        Get
            Return Me._addedDate
        End Get
        Set
            Me.ReportPropertyChanging("addedDate")
            Me._addedDate = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("addedDate")
        End Set
    End Property
    Private _addedDate As System.Nullable(Of Date)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property checksum() As String
        Get
            Return Me._checksum
        End Get
        Set
            Me.ReportPropertyChanging("checksum")
            Me._checksum = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("checksum")
        End Set
    End Property
    Private _checksum As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property title() As String
        Get
            Return Me._title
        End Get
        Set
            Me.ReportPropertyChanging("title")
            Me._title = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("title")
        End Set
    End Property
    Private _title As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property fps() As System.Nullable(Of Decimal)
        Get
            If IsNothing(_fps) Then
                Return New Decimal(0)
            Else
                Return _fps
            End If
        End Get
        Set
            Me.ReportPropertyChanging("fps")
            Me._fps = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("fps")
        End Set
    End Property
    Private _fps As System.Nullable(Of Decimal)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property thumbname() As String
        Get
            Return Me._thumbname
        End Get
        Set
            Me.ReportPropertyChanging("thumbname")
            Me._thumbname = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("thumbname")
        End Set
    End Property
    Private _thumbname As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property categoryid() As System.Nullable(Of Integer)
        Get
            Return Me._categoryid
        End Get
        Set
            Me.ReportPropertyChanging("categoryid")
            Me._categoryid = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("categoryid")
        End Set
    End Property
    Private _categoryid As System.Nullable(Of Integer)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property mpaa() As String
        Get
            Return Me._mpaa
        End Get
        Set
            Me.ReportPropertyChanging("mpaa")
            Me._mpaa = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("mpaa")
        End Set
    End Property
    Private _mpaa As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property imdb() As System.Nullable(Of Double)
        Get
            Return Me._imdb
        End Get
        Set
            Me.ReportPropertyChanging("imdb")
            Me._imdb = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("imdb")
        End Set
    End Property
    Private _imdb As System.Nullable(Of Double)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property rottentomatoes() As System.Nullable(Of Byte)
        Get
            Return Me._rottentomatoes
        End Get
        Set
            Me.ReportPropertyChanging("rottentomatoes")
            Me._rottentomatoes = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("rottentomatoes")
        End Set
    End Property
    Private _rottentomatoes As System.Nullable(Of Byte)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property metacritic() As System.Nullable(Of Byte)
        Get
            Return Me._metacritic
        End Get
        Set
            Me.ReportPropertyChanging("metacritic")
            Me._metacritic = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("metacritic")
        End Set
    End Property
    Private _metacritic As System.Nullable(Of Byte)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property imdb_url() As String
        Get
            Return Me._imdb_url
        End Get
        Set
            Me.ReportPropertyChanging("imdb_url")
            Me._imdb_url = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("imdb_url")
        End Set
    End Property
    Private _imdb_url As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property rottentomatoes_url() As String
        Get
            Return Me._rottentomatoes_url
        End Get
        Set
            Me.ReportPropertyChanging("rottentomatoes_url")
            Me._rottentomatoes_url = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("rottentomatoes_url")
        End Set
    End Property
    Private _rottentomatoes_url As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property metacritic_url() As String
        Get
            Return Me._metacritic_url
        End Get
        Set
            Me.ReportPropertyChanging("metacritic_url")
            Me._metacritic_url = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("metacritic_url")
        End Set
    End Property
    Private _metacritic_url As String
  
    '''<summary>
    '''Create a new movies object.
    '''</summary>
    '''<param name="id">Initial value of the ID property.</param>
    '''<param name="fullpath">Initial value of the fullpath property.</param>
    '''<param name="filename">Initial value of the filename property.</param>
    Public Shared Function Createmovies(id As Integer, fullpath As String, filename As String) As movies
        Dim movies As New movies()
        movies.ID = id
        movies.fullpath = fullpath
        movies.filename = filename
        Return movies
    End Function
End Class

<Serializable(),  _
 EdmEntityTypeAttribute(NamespaceName:="mmvdbModel", Name:="pictures"),  _
 DataContract(IsReference:=true)>  _
Public Class pictures
    Inherits EntityObject
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property rootpath() As String
        Get
            Return Me._rootpath
        End Get
        Set
            Me.ReportPropertyChanging("rootpath")
            Me._rootpath = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("rootpath")
        End Set
    End Property
    Private _rootpath As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property fullpath() As String
        Get
            Return Me._fullpath
        End Get
        Set
            Me.ReportPropertyChanging("fullpath")
            Me._fullpath = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("fullpath")
        End Set
    End Property
    Private _fullpath As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property filename() As String
        Get
            Return Me._filename
        End Get
        Set
            Me.ReportPropertyChanging("filename")
            Me._filename = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("filename")
        End Set
    End Property
    Private _filename As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property filesize() As System.Nullable(Of Double)
        Get
            Return Me._filesize
        End Get
        Set
            Me.ReportPropertyChanging("filesize")
            Me._filesize = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("filesize")
        End Set
    End Property
    Private _filesize As System.Nullable(Of Double)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property filedate() As System.Nullable(Of Date)
        Get
            Return Me._filedate
        End Get
        Set
            Me.ReportPropertyChanging("filedate")
            Me._filedate = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("filedate")
        End Set
    End Property
    Private _filedate As System.Nullable(Of Date)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property width() As System.Nullable(Of Integer)
        Get
            Return Me._width
        End Get
        Set
            Me.ReportPropertyChanging("width")
            Me._width = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("width")
        End Set
    End Property
    Private _width As System.Nullable(Of Integer)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property height() As System.Nullable(Of Integer)
        Get
            Return Me._height
        End Get
        Set
            Me.ReportPropertyChanging("height")
            Me._height = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("height")
        End Set
    End Property
    Private _height As System.Nullable(Of Integer)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property hasthumbs() As System.Nullable(Of Boolean)
        Get
            Return Me._hasthumbs
        End Get
        Set
            Me.ReportPropertyChanging("hasthumbs")
            Me._hasthumbs = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("hasthumbs")
        End Set
    End Property
    Private _hasthumbs As System.Nullable(Of Boolean)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property deleteit() As System.Nullable(Of Boolean)
        Get
            Return Me._deleteit
        End Get
        Set
            Me.ReportPropertyChanging("deleteit")
            Me._deleteit = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("deleteit")
        End Set
    End Property
    Private _deleteit As System.Nullable(Of Boolean)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property lastviewdate() As System.Nullable(Of Date)
        Get
            Return Me._lastviewdate
        End Get
        Set
            Me.ReportPropertyChanging("lastviewdate")
            Me._lastviewdate = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("lastviewdate")
        End Set
    End Property
    Private _lastviewdate As System.Nullable(Of Date)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property rating() As System.Nullable(Of Byte)
        Get
            Return Me._rating
        End Get
        Set
            Me.ReportPropertyChanging("rating")
            Me._rating = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("rating")
        End Set
    End Property
    Private _rating As System.Nullable(Of Byte)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property views() As System.Nullable(Of Short)
        Get
            Return Me._views
        End Get
        Set
            Me.ReportPropertyChanging("views")
            Me._views = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("views")
        End Set
    End Property
    Private _views As System.Nullable(Of Short)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property category() As String
        Get
            Return Me._category
        End Get
        Set
            Me.ReportPropertyChanging("category")
            Me._category = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("category")
        End Set
    End Property
    Private _category As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property picfolder() As String
        Get
            Return Me._picfolder
        End Get
        Set
            Me.ReportPropertyChanging("picfolder")
            Me._picfolder = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("picfolder")
        End Set
    End Property
    Private _picfolder As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property ID() As Integer
        Get
            Return Me._ID
        End Get
        Set
            If (Me._ID <> value) Then
                Me.ReportPropertyChanging("ID")
                Me._ID = StructuralObject.SetValidValue(value)
                Me.ReportPropertyChanged("ID")
            End If
        End Set
    End Property
    Private _ID As Integer
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property checksum() As String
        Get
            Return Me._checksum
        End Get
        Set
            Me.ReportPropertyChanging("checksum")
            Me._checksum = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("checksum")
        End Set
    End Property
    Private _checksum As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property title() As String
        Get
            If IsNothing(_title) Then
                Return "U"
            Else
                Return _title
            End If
        End Get
        Set
            Me.ReportPropertyChanging("title")
            Me._title = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("title")
        End Set
    End Property
    Private _title As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property categoryid() As System.Nullable(Of Integer)
        Get
            Return Me._categoryid
        End Get
        Set
            Me.ReportPropertyChanging("categoryid")
            Me._categoryid = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("categoryid")
        End Set
    End Property
    Private _categoryid As System.Nullable(Of Integer)
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    Public Property tags() As String
        Get
            Return IIf(IsNothing(_tags), "U", _tags)
        End Get
        Set
            _tags = value
        End Set
    End Property
    Private _tags As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    Public Property selected() As Boolean
        Get
            Return IIf(IsNothing(_selected), False, _selected)
        End Get
        Set
            _selected = value
        End Set
    End Property
    Private _selected As Boolean
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    Public Property highlighted() As Boolean
        Get
            Return IIf(IsNothing(_highlighted), False, _highlighted)
        End Get
        Set
            _highlighted = value
        End Set
    End Property
    Private _highlighted As Boolean
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    Public Property thumbname() As String
        Get
            Return IIf(IsNothing(_thumbname), "", _thumbname)
        End Get
        Set
            _thumbname = value
        End Set
    End Property
    Private _thumbname As String
  
    '''<summary>
    '''Create a new pictures object.
    '''</summary>
    '''<param name="id">Initial value of the ID property.</param>
    Public Shared Function Createpictures(id As Integer) As pictures
        Dim pictures As New pictures()
        pictures.ID = id
        Return pictures
    End Function
End Class

<Serializable(),  _
 EdmEntityTypeAttribute(NamespaceName:="mmvdbModel", Name:="savedsearches"),  _
 DataContract(IsReference:=true)>  _
Public Class savedsearches
    Inherits EntityObject
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property ID() As Integer
        Get
            Return Me._ID
        End Get
        Set
            If (Me._ID <> value) Then
                Me.ReportPropertyChanging("ID")
                Me._ID = StructuralObject.SetValidValue(value)
                Me.ReportPropertyChanged("ID")
            End If
        End Set
    End Property
    Private _ID As Integer
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property searchname() As String
        Get
            Return Me._searchname
        End Get
        Set
            Me.ReportPropertyChanging("searchname")
            Me._searchname = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("searchname")
        End Set
    End Property
    Private _searchname As String
  
    '''<summary>
    '''Create a new savedsearches object.
    '''</summary>
    '''<param name="id">Initial value of the ID property.</param>
    '''<param name="searchname">Initial value of the searchname property.</param>
    Public Shared Function Createsavedsearches(id As Integer, searchname As String) As savedsearches
        Dim savedsearches As New savedsearches()
        savedsearches.ID = id
        savedsearches.searchname = searchname
        Return savedsearches
    End Function
End Class

<Serializable(),  _
 EdmEntityTypeAttribute(NamespaceName:="mmvdbModel", Name:="searchcriteria"),  _
 DataContract(IsReference:=true)>  _
Public Class searchcriteria
    Inherits EntityObject
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property ID() As Integer
        Get
            Return Me._ID
        End Get
        Set
            If (Me._ID <> value) Then
                Me.ReportPropertyChanging("ID")
                Me._ID = StructuralObject.SetValidValue(value)
                Me.ReportPropertyChanged("ID")
            End If
        End Set
    End Property
    Private _ID As Integer
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property movie() As String
        Get
            Return Me._movie
        End Get
        Set
            Me.ReportPropertyChanging("movie")
            Me._movie = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("movie")
        End Set
    End Property
    Private _movie As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property category() As String
        Get
            Return Me._category
        End Get
        Set
            Me.ReportPropertyChanging("category")
            Me._category = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("category")
        End Set
    End Property
    Private _category As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
     DataMemberAttribute()>  _
    Public Property value1() As String
        Get
            Return Me._value1
        End Get
        Set
            Me.ReportPropertyChanging("value1")
            Me._value1 = StructuralObject.SetValidValue(value, true)
            Me.ReportPropertyChanged("value1")
        End Set
    End Property
    Private _value1 As String
  
    '''<summary>
    '''Create a new searchcriteria object.
    '''</summary>
    '''<param name="id">Initial value of the ID property.</param>
    '''<param name="movie">Initial value of the movie property.</param>
    '''<param name="category">Initial value of the category property.</param>
    Public Shared Function Createsearchcriteria(id As Integer, movie As String, category As String) As searchcriteria
        Dim searchcriteria As New searchcriteria()
        searchcriteria.ID = id
        searchcriteria.movie = movie
        searchcriteria.category = category
        Return searchcriteria
    End Function
End Class

<Serializable(),  _
 EdmEntityTypeAttribute(NamespaceName:="mmvdbModel", Name:="Slideshow"),  _
 DataContract(IsReference:=true)>  _
Public Class Slideshow
    Inherits EntityObject
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property ID() As Integer
        Get
            Return Me._ID
        End Get
        Set
            If (Me._ID <> value) Then
                Me.ReportPropertyChanging("ID")
                Me._ID = StructuralObject.SetValidValue(value)
                Me.ReportPropertyChanged("ID")
            End If
        End Set
    End Property
    Private _ID As Integer
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property name1() As String
        Get
            Return Me._name1
        End Get
        Set
            Me.ReportPropertyChanging("name1")
            Me._name1 = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("name1")
        End Set
    End Property
    Private _name1 As String
    
    '''<summary>
    '''No Metadata Documentation available.
    '''</summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=false),  _
     DataMemberAttribute()>  _
    Public Property value1() As String
        Get
            Return Me._value1
        End Get
        Set
            Me.ReportPropertyChanging("value1")
            Me._value1 = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("value1")
        End Set
    End Property
    Private _value1 As String
  
    '''<summary>
    '''Create a new Slideshow object.
    '''</summary>
    '''<param name="id">Initial value of the ID property.</param>
    '''<param name="name1">Initial value of the name1 property.</param>
    '''<param name="value1">Initial value of the value1 property.</param>
    Public Shared Function CreateSlideshow(id As Integer, name1 As String, value1 As String) As Slideshow
        Dim slideshow As New Slideshow()
        slideshow.ID = id
        slideshow.name1 = name1
        slideshow.value1 = value1
        Return slideshow
    End Function
End Class
