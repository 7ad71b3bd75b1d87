''' <summary>
''' Bundles a media type code, an operation code and a list of media file entries (ID, full path,
''' file name) into one serializable object. The constructor creates an empty list, so entries can
''' be added at once. The operation is held as an ezfpFileOperations value but is read and written
''' as an Integer through its property, converting in both directions.
''' </summary>
<Serializable()>
Public Class EZFPClipboardMediaFiles
    Private _mediatype As Integer
    Private _mediafiles As List(Of mediafile)
    Private _operation As ezfpFileOperations
    Public Property operation() As Integer
        Get
            Return _operation
        End Get
        Set(ByVal value As Integer)
            _operation = value
        End Set
    End Property
    <Serializable()>
    Structure mediafile
        Dim ID As Integer
        Dim fullpath As String
        Dim filename As String
    End Structure
    Public Property mediatype() As Integer
        Get
            Return _mediatype
        End Get
        Set(ByVal value As Integer)
            _mediatype = value
        End Set
    End Property
    Public Property mediafiles() As List(Of mediafile)
        Get
            Return _mediafiles
        End Get
        Set(ByVal value As List(Of mediafile))
            _mediafiles = value
        End Set
    End Property
    Public Sub New(mtype As Integer, op As Integer)
        _mediafiles = New List(Of mediafile)
        _mediatype = mtype
        _operation = op
    End Sub
End Class
