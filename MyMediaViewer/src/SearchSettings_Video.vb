''' <summary>
''' Holds a set of search settings with no behaviour of its own. Every member is an auto-implemented
''' property, so a new instance starts with Booleans False, Integers 0, Strings Nothing and Dates at
''' Date.MinValue. Most settings come in groups: a Boolean "Chk" switch, a String "Cmb" choice and
''' an "N" or "Dtp" value. The value types differ between groups. NMovieFilesize and NMovieKbps are
''' Integer, NMovieWidth and NMovieHeight are String, and NMovieLength and DtpMovieDate are Date.
''' Code that fills or reads an instance must match those types.
''' </summary>
Public Class SearchSettings_Video

    Public Property CmboKeyword As String
    Public Property ChkKeyFilter1 As Boolean
    Public Property ChkKeyFilter2 As Boolean
    Public Property ChkKeyFilter4 As Boolean
    Public Property ChkMovieSearchUnion As Boolean
    Public Property ChkBookmark As Boolean
    Public Property ChkMovieFilesize As Boolean
    Public Property CmbMovieFilesize As String
    Public Property NMovieFilesize As Integer
    Public Property ChkMovieWidth As Boolean
    Public Property CmbMovieWidth As String
    Public Property NMovieWidth As String
    Public Property ChkMovieHeight As Boolean
    Public Property CmbMovieHeight As String
    Public Property NMovieHeight As String
    Public Property ChkMovieKbps As Boolean
    Public Property CmbMovieKBPS As String
    Public Property NMovieKbps As Integer
    Public Property ChkMovieLength As Boolean
    Public Property CmbMovieLength As String
    Public Property NMovieLength As Date
    Public Property ChkMovieDate As Boolean
    Public Property CmbMovieDate As String
    Public Property DtpMovieDate As Date
    Public Property ChkMovieType As Boolean
    Public Property CmbMovieType As String
    Public Property ChkVideoOrientation As Boolean
    Public Property CmbVideoOrientation As String
    Public Property ChkMovieRating As Boolean
    Public Property CmbVidRatingOp As String
    Public Property ImgStarRating As String
    Public Property RbSearchCriteria1 As Boolean
    Public Property RbSearchCriteria2 As Boolean
    Public Property RbSearchCriteria3 As Boolean
    Public Property RbSearchCriteria4 As Boolean
    Public Property G_moviesearchkeywords As String
    Public Property ChkListDirectory As String

End Class
