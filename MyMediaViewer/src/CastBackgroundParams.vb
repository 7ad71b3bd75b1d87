''' <summary>
''' Bundles a command code, a cast name to highlight, a keyword dictionary, a cast string, an id and
''' a media name into one object that can be passed around as a single argument. The constructor
''' replaces a Nothing highlight name, cast or media name with "". When they are omitted, id
''' defaults to -1 and media name to "". A Nothing keyword dictionary is replaced with a new empty
''' one only when cmd is 1; for any other cmd, it is stored as Nothing. The property setters assign
''' directly without these substitutions, so a later assignment can still store Nothing.
''' </summary>
Public Class CastBackgroundParams

    Private _cmd As Integer
    Private _highlightCastByName As String
    Private _id As Integer
    Private _medianame As String
    Private _keywords As Dictionary(Of String, String)
    Private _cast As String

    Sub New(cmd As Integer, highlightCastByName As String, keywords As Dictionary(Of String, String), cast As String, Optional id As Integer = -1, Optional medianame As String = "")
        _cmd = cmd
        _id = id
        _medianame = If(medianame, "")
        If IsNothing(highlightCastByName) Then
            _highlightCastByName = ""
        Else
            _highlightCastByName = highlightCastByName
        End If

        Select Case cmd
            Case 1
                If IsNothing(keywords) Then
                    Me._keywords = New Dictionary(Of String, String)
                Else
                    _keywords = keywords
                End If
            Case Else
                _keywords = keywords
        End Select

        If IsNothing(cast) Then
            _cast = ""
        Else
            Me._cast = cast
        End If
    End Sub

    Public Property Keywords() As Dictionary(Of String, String)
        Get
            Return _keywords
        End Get
        Set(value As Dictionary(Of String, String))
            _keywords = value
        End Set
    End Property

    Public Property Cmd() As Integer
        Get
            Return _cmd
        End Get
        Set(value As Integer)
            _cmd = value
        End Set
    End Property

    Public Property HighlightCastByName() As String
        Get
            Return _highlightCastByName
        End Get
        Set(value As String)
            _highlightCastByName = value
        End Set
    End Property

    Public Property Cast() As String
        Get
            Return _cast
        End Get
        Set(value As String)
            _cast = value
        End Set
    End Property

    Public Property Id() As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property

    Public Property Medianame() As String
        Get
            Return _medianame
        End Get
        Set(value As String)
            _medianame = value
        End Set
    End Property
End Class
