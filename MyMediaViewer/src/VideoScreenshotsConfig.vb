''' <summary>
''' Holds the user's video snapshot settings (folder, sequential-numbering flag, file-name prefix
''' and image format), which start at their field defaults and are replaced all at once through
''' setUserConfig.
''' </summary>
Public Class videoScreenshotsConfig
    ' Screenshots Config
    Public txtVideoSnapshotsDirectory As String = doGetDefaultVideoSnapshotFolder()
    Public chkVideoSnapshotsSeqNumbering As Boolean = False
    Public txtVideoSnapshotsPrefix As String = "ezfpsnap-"
    ''' <summary>
    ''' The format is kept without a leading dot.
    ''' </summary>
    Public txtVideoSnapshotsFormat As String = "png"

    ''' <summary>
    ''' The field initializers have already set every default by the time this body runs.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Overwrites all four values as given, without any checks.
    ''' </summary>
    Sub setUserConfig(_txtVideoSnapshotsDirectory As String, _
                      _chkVideoSnapshotsSeqNumbering As Boolean, _
                      _txtVideoSnapshotsPrefix As String, _
                      _txtVideoSnapshotsFormat As String)
        txtVideoSnapshotsDirectory = _txtVideoSnapshotsDirectory
        chkVideoSnapshotsSeqNumbering = _chkVideoSnapshotsSeqNumbering
        txtVideoSnapshotsPrefix = _txtVideoSnapshotsPrefix
        txtVideoSnapshotsFormat = _txtVideoSnapshotsFormat
    End Sub

End Class
