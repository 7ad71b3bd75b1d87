' Declares plain data holders and a panel subclass, and imports the ns prefix for XML literals and
' axis queries. ezfpImageProperties captures an image file's name, size, title and last-write time
' when constructed. TMDB_People and OnlineVideo_SearchResults wrap private fields in pass-through
' properties, so callers fill them through constructors and setters. TransparentPanel changes only
' the window style its handle is created with. The types share no state and need no order of
' calls.
Imports <xmlns:ns="http://www.imdb.com">

''' <summary>
''' Public fields with no validation; width, height and title are stored exactly as the caller
''' passes them, and the file is not opened.
''' </summary>
Public Class ezfpImageProperties
    Public filename As String
    Public width As Integer
    Public height As Integer
    Public title As String
    Public lastmodified As Date

    Public Sub New(_filename As String, _width As Integer, _height As Integer, _title As String)
        filename = _filename
        width = _width
        height = _height
        title = _title

        ' The write time is read once here and is not refreshed if the file changes later. A path
        ' that does not exist yields a fixed placeholder time rather than an exception, but a
        ' malformed path throws.
        lastmodified = IO.File.GetLastWriteTime(_filename)

    End Sub
End Class

Public Class TMDB_People
    Private _fullname As String
    Private _character As String
    Private _gender As Integer
    Private _id As Integer
    Private _img As String

    Public Property fullname() As String
        Get
            Return _fullname
        End Get
        Set(value As String)
            _fullname = value
        End Set
    End Property


    ''' <summary>
    ''' Only the name is set; character and img start as Nothing, and gender and id start at 0 until
    ''' their setters are called.
    ''' </summary>
    Public Sub New(ByVal fullname As String)
        _fullname = fullname
    End Sub

    Public Property character() As String
        Get
            Return _character
        End Get
        Set(value As String)
            _character = value
        End Set
    End Property

    Public Property gender() As Integer
        Get
            Return _gender
        End Get
        Set(value As Integer)
            _gender = value
        End Set
    End Property

    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property

    Public Property img() As String
        Get
            Return _img
        End Get
        Set(value As String)
            _img = value
        End Set
    End Property

End Class

''' <summary>
''' Every field is a String, so release date and run time keep whatever text the source gave, with
''' no parsing.
''' </summary>
Public Class OnlineVideo_SearchResults

    Private _id As String
    Private _img As String
    Private _mediatype As String
    Private _title As String
    Private _releasedate As String
    Private _UID As String
    Private _Description As String
    Private _URL As String

    Private _studio As String
    Private _runTime As String
    Private _directedBy As String

    ''' <summary>
    ''' The argument order differs from the field order: mediatype comes before title, and title
    ''' before img. The optional arguments default to empty strings, so fields left out read as ""
    ''' rather than Nothing.
    ''' </summary>
    Public Sub New(ByVal __id As String, ByVal __mediatype As String, ByVal __title As String, ByVal __img As String, ByVal __releasedate As String, ByVal __UID As String, Optional ByVal __Description As String = "", Optional ByVal __URL As String = "", Optional ByVal __studio As String = "", Optional ByVal __runTime As String = "", Optional ByVal __directedBy As String = "")
        _id = __id
        _img = __img
        _mediatype = __mediatype
        _title = __title
        _releasedate = __releasedate
        _UID = __UID
        _Description = __Description
        _URL = __URL
        _studio = __studio
        _runTime = __runTime
        _directedBy = __directedBy
    End Sub

    Public Property Id() As String
        Get
            Return _id
        End Get
        Set(value As String)
            _id = value
        End Set
    End Property

    Public Property Img() As String
        Get
            Return _img
        End Get
        Set(value As String)
            _img = value
        End Set
    End Property

    Public Property Mediatype() As String
        Get
            Return _mediatype
        End Get
        Set(value As String)
            _mediatype = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(value As String)
            _title = value
        End Set
    End Property

    Public Property Releasedate() As String
        Get
            Return _releasedate
        End Get
        Set(value As String)
            _releasedate = value
        End Set
    End Property

    Public Property UID() As String
        Get
            Return _UID
        End Get
        Set(value As String)
            _UID = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(value As String)
            _Description = value
        End Set
    End Property

    Public Property URL() As String
        Get
            Return _URL
        End Get
        Set(value As String)
            _URL = value
        End Set
    End Property

    Public Property Studio() As String
        Get
            Return _studio
        End Get
        Set(value As String)
            _studio = value
        End Set
    End Property

    Public Property RunTime() As String
        Get
            Return _runTime
        End Get
        Set(value As String)
            _runTime = value
        End Set
    End Property

    Public Property DirectedBy() As String
        Get
            Return _directedBy
        End Get
        Set(value As String)
            _directedBy = value
        End Set
    End Property
End Class

''' <summary>
''' The empty constructor adds nothing to the base Panel setup; the transparency comes only from
''' CreateParams.
''' </summary>
Public Class TransparentPanel
    Inherits Panel
    Public Sub New()
    End Sub

    Protected Overloads Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' The base class's params are taken first so that every style it sets is kept.
            Dim cp As CreateParams = MyBase.CreateParams
            ' Or sets only WS_EX_TRANSPARENT (&H20) and leaves the other extended style bits as
            ' they are.
            cp.ExStyle = (cp.ExStyle Or &H20)
            Return cp
        End Get
    End Property
End Class
