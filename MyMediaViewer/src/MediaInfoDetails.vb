' Holds the data used to show media details. MediaInfoDetails collects movie or picture records
' and the HTML built from them, while MediaInfoParameters bundles the options for one display
' request and can carry a MediaInfoDetails.
Imports System.Text

Public Class MediaInfoDetails
    Public movieDetails As List(Of movies)
    Public imageDetails As List(Of pictures)
    Public displayHTML As StringBuilder
    Public multiHTML As StringBuilder
    Public header As String

    ''' <summary>
    ''' Only the list matching mtype is created, so the other list stays Nothing; multiHTML is not
    ''' created here either.
    ''' </summary>
    Public Sub New(mtype As mediaTypes)
        Select Case mtype
            Case mediaTypes.movie
                movieDetails = New List(Of movies)
            Case mediaTypes.picture
                imageDetails = New List(Of pictures)
        End Select

        displayHTML = New StringBuilder
        header = ""
    End Sub
End Class

Public Class MediaInfoParameters
    Public _imgfile As String
    Public showFilenameAndTitle As Boolean
    Public isMulti As Boolean
    Public disableThumbnailOptions As Boolean
    Public allowTMDBImport As Boolean
    Public autoEditMode As Boolean
    Public _mediatype As mediaTypes
    Public _MediaInfoDetails As MediaInfoDetails

    ''' <summary>
    ''' Optional arguments default to a single-item, non-editing display with no details object; the
    ''' details object passed in is stored by reference.
    ''' </summary>
    Public Sub New(_mediatype_l As mediaTypes, _imgfile_l As String, showFilenameAndTitle_l As Boolean, Optional isMulti_l As Boolean = False, Optional disableThumbnailOptions_l As Boolean = False, Optional ByRef _MediaInfoDetails_l As MediaInfoDetails = Nothing, Optional allowTMDBImport_l As Boolean = False, Optional autoEditMode_l As Boolean = False)
        _mediatype = _mediatype_l
        _imgfile = _imgfile_l
        showFilenameAndTitle = showFilenameAndTitle_l
        isMulti = isMulti_l
        disableThumbnailOptions = disableThumbnailOptions_l
        _MediaInfoDetails = _MediaInfoDetails_l
        allowTMDBImport = allowTMDBImport_l
        autoEditMode = autoEditMode_l
    End Sub
End Class
