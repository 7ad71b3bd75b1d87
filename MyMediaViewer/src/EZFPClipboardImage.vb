''' <summary>
''' Pairs an image with a file name in one serializable object; both properties store and return
''' their values unchanged.
''' </summary>
<Serializable()>
Public Class EZFPClipboardImage
    Private _filename As String
    Private _img As Image
    Public Property filename() As String
        Get
            Return _filename
        End Get
        Set(ByVal value As String)
            _filename = value
        End Set
    End Property
    Public Property img() As Image
        Get
            Return _img
        End Get
        Set(ByVal value As Image)
            _img = value
        End Set
    End Property
End Class
