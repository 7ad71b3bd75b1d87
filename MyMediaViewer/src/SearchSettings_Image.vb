''' <summary>
''' Holds the settings of an image search as plain auto-implemented properties, with no logic of its
''' own, so any checking or parsing falls to the code that reads them. Most filters come in a set of
''' a Boolean that switches the filter on, a String operator and a value. File size is kept as
''' Int32, but width and height values are Strings. The four RbSearchPicCriteria flags are separate
''' Booleans, so nothing here keeps exactly one of them set.
''' </summary>
Public Class SearchSettings_Image
    
    Public Property CmboKeyword1 As String
    Public Property ChkKeyPicFilter1 As Boolean
    Public Property ChkKeyPicFilter2 As Boolean
    Public Property ChkKeyPicFilter4 As Boolean
    Public Property ChkPictureSearchUnion As Boolean

    Public Property ChkPictureFilesize As Boolean
    Public Property CmbPictureFilesize As String
    Public Property NPictureFilesize As Int32

    Public Property ChkPictureWidth As Boolean
    Public Property CmbPictureWidth As String
    Public Property NPictureWidth As String

    Public Property ChkPictureHeight As Boolean
    Public Property CmbPictureHeight As String
    Public Property NPictureHeight As String

    Public Property ChkPictureDate As Boolean
    Public Property CmbPictureDate As String
    Public Property DtpPictureDate As Date

    Public Property ChkPictureType As Boolean
    Public Property CmbPictureType As String

    Public Property ChkImageOrientation As Boolean
    Public Property CmbImageOrientation As String

    Public Property ChkPictureRating As Boolean
    Public Property CmbPicRatingOp As String
    Public Property ImgStarRating As String

    Public Property RbSearchPicCriteria1 As Boolean
    Public Property RbSearchPicCriteria2 As Boolean
    Public Property RbSearchPicCriteria3 As Boolean
    Public Property RbSearchPicCriteria4 As Boolean
    Public Property G_pictureSearchKeywords As String
    Public Property ChkListDirectory1 As String
 
End Class
