''' <summary>
''' Pairs a media name and ID with an optional extra name and ID. When these are omitted they
''' default to "" and -1. All four are public, mutable fields.
''' </summary>
Public Class SelectedMediaItem

    Public mediaName As String
    Public mediaID As Integer

    Public additionaName As String
    Public additionalID As Integer
    Sub New(_mediaName As String, _mediaID As Integer, Optional _additionalName As String = "", Optional _additionalID As Integer = -1)

        mediaName = _mediaName
        mediaID = _mediaID

        additionaName = _additionalName
        additionalID = _additionalID

    End Sub

End Class
