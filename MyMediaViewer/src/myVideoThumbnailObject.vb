''' <summary>
''' Property bag for one video thumbnail entry holding name, ID, thumbnail string, size and three
''' flags, with no logic of its own.
''' </summary>
Public Class myVideoThumbnailObject
    Public Property videoname As String
    Public Property ID As String
    Public Property thumbnail As String
    Public Property width As Integer
    Public Property height As Integer
    Public Property exists As Boolean
    Public Property isCustom As Boolean
    Public Property useDefaultExisting As Boolean

End Class
