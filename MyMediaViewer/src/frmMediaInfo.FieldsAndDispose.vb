' Holds the form's state for the content item and picture record being shown, plus TMDB lookup
' settings whose movie and TV URLs are built from base URLs when the form is created. The
' constructor runs designer initialization, and Dispose releases designer components before base
' disposal.
Partial Public Class frmMediaInfo
    Inherits EZFPManagedContainer

    'Required by the Windows Form Designer

    Public showAdvancedImageProps As Boolean = True
    Public VidThumbPreviewFile As String = ""
    Public currentContentInfo As String = ""
    Public currentContentID As String = ""
    Public currentContentIdx As Integer = -1
    Public currentPictureRecordsetPosition As Integer = -1

    'TMDB Data
    Private TMDBAllowedOptions As String = "01234"
    ''' <summary>
    ''' Five slots, indices 0 to 4, matching the five characters of TMDBAllowedOptions.
    ''' </summary>
    Private TMDBOptions(4) As String

    Private _TMDBObject As New Dictionary(Of String, String)
    Private TMDB_API_KEY As String = "api_key=YOUR_TMDB_API_KEY" 'Get your own key here: https://www.themoviedb.org/account/signup 
    Private TMDB_ID As String = ""
    Private TMDB_TYPE As Integer = 0

    Private TMDB_MOVIE_URL As String = TMDB_BASE_URL & "movie/" 'example https://www.themoviedb.org/movie/5471-children-of-men
    Private TMDB_TV_URL As String = TMDB_BASE_URL & "tv/" 'example https://www.themoviedb.org/tv/1420-battlestar-galactica

    Private TMDB_BASE_API_URL As String = My.Settings.TMDbAPIURL
    ''' <summary>
    ''' Instance initializers run in declaration order, so TMDB_BASE_API_URL must stay declared
    ''' above this line or the prefix would be empty.
    ''' </summary>
    Private TMDB_MOVIE_API_URL As String = TMDB_BASE_API_URL & "movie/" 'example https://api.themoviedb.org/3/movie/5471?api_key=YOUR_TMDB_API_KEY
    Private TMDB_TV_API_URL As String = TMDB_BASE_API_URL & "tv/" 'example https://api.themoviedb.org/3/tv/1420?api_key=YOUR_TMDB_API_KEY

    Private TMDB_YOUTUBE_URL As String = ""

    Public htmldocTMDB_Focus As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so base disposal still runs if releasing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
