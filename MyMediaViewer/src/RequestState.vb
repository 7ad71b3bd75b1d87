''' <summary>
''' Every public field takes part in serialization.
''' </summary>
<Serializable()>
Public Class RequestState ' Information about the request
    Enum ezfpFileDownloadStatus As Integer ' statuses
        waiting = 0
        downloading = 1
        done = 2
        connecting = 3
        resuming = 4
        ''' <summary>
        ''' The values are not contiguous, so a new member must not reuse 99 or 100.
        ''' </summary>
        failed = 99
        completed = 100
    End Enum
    Public totalBytesRead As Int64 ' downloaded so far
    Public contentLength As Int64 ' Total # of bytes to be downloaded
    Public percDownloaded As Integer ' updates to % downloaded with each packet to the file
    Public displayname As String ' file name w/o extenssion
    Public starttime As Date ' start time for file transfer
    Public createdate As Date ' createdate of transfer. This is used as a key for waitlist with status<> completed|Failed
    Public url As String ' original url . this is a string, because it may not be a valid uri.Uri
    Public statusmsg As String
    Public status As ezfpFileDownloadStatus ' status
    Public localfilename As String ' local file full path or name if it failed
    Public updateUI As Boolean
    Public cancelled As Boolean
    Public failed As Boolean
    Public uniqueid As String
    Public ext As String
    Public folder As String ' user defined folder for download
    Public typ As Integer
    Public description As String
    Public Sub New(ByVal _url As String, ByVal _folder As String, ByVal _uniqueid As String, ByVal _typ As Integer, Optional ByVal _description As String = "")

        description = _description
        statusmsg = ""
        typ = _typ
        displayname = ""
        ext = ""
        localfilename = ""
        folder = _folder
        ' Local time. Requests created within the same clock tick can share a createdate, which
        ' can cause duplicate waitlist keys.
        createdate = Now
        uniqueid = _uniqueid
        ' Unescapes the URL, so "%20" becomes a space. A Nothing _url throws here.
        url = Uri.UnescapeDataString(_url)
        totalBytesRead = 0
        status = ezfpFileDownloadStatus.waiting
        percDownloaded = 0
    End Sub
End Class
