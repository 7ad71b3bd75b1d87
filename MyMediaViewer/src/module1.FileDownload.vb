' Module-level helpers for a media viewer cover random text, a server check of a registration key
' and email address, HTTP downloads to disk, MIME-type lookups, a two-part key file and Windows
' version detection. downloadfile carries the main data path. It opens the response and derives a
' local name when none is given. It then applies folder and duplicate rules, streams the bytes to
' a file while reporting progress through frmMain, and restores UI state on the way out. It shares
' backgroundMediaWorkerObject.cancel with the UI, and clears it before and after a cancellable
' download. getFileExtensionByContentType fills g_mimeTypes on first use, and the key-file reader
' passes its results back through module-level fields.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Json
Imports System.Text
Imports Ionic.Zip
Imports System.IO
Imports System.Net
Imports System.Management
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.Entity
Imports MetadataExtractor.Formats.WebP
Imports System.Media
Imports System.Security.Permissions
Imports MadMilkman.Ini
Imports System.Text.Encoding
Imports System.Security.Cryptography
Imports SharpCompress
Partial Module Module1
    ''' <summary>
    ''' Builds a string of l characters, each taken from allowedchars1 at a position returned by
    ''' getRnd(Len(allowedchars1), 1); for l of zero or less the loop never runs and the result is
    ''' empty.
    ''' </summary>
    Function LxhyoTkXfFuYiaWRFtGJJqsOv(l As Integer) As String
        Dim allowedchars1 As String = "QWERTYUIOPASDFGHJKLZXCVBNM/!=qwertyuioplkjhgfdsazxcvbnm1234567890+"

        Dim tr As String = ""

        For i = 1 To l
            ' Mid counts from 1, so position 1 takes the first character of the set and a position
            ' past its end adds nothing.
            tr += Mid(allowedchars1, getRnd(Len(allowedchars1), 1), 1)
        Next

        Return tr
    End Function

    ''' <summary>
    ''' Posts the key, wrapped by BVLtHgzIyfyukMGGvNmCrHuvL with two module values, plus the email
    ''' address as a form body, then reads the reply as an EZCommToken; returns True only when
    ''' ErrorMsg is empty and Success is set, and shows a message box whenever the server reports an
    ''' error or the request fails.
    ''' </summary>
    Public Function KMGhPPeWCgprxsdHHRkbJRwwW(ByRef regkey As String, ByRef emailadd As String) As Boolean
        ' The wait cursor is reset on success, in the Catch block and again before returning, so
        ' no path leaves it showing.
        showCursor(1)

        Dim retval As Boolean = False

        Try
            Dim bodyStr As String

            bodyStr = BVLtHgzIyfyukMGGvNmCrHuvL(module1.Jl2ucGmkdKP3Y5l0tb9PkUkS9, module1.GoHfUAq9Utf5g44F0oAMcvYld, "regkey=" + regkey)
            ' Escaping the wrapped token lets characters such as +, / and = survive form decoding
            ' on the server.
            bodyStr = Uri.EscapeDataString(bodyStr)
            bodyStr = "token=" + bodyStr + "&email=" + Uri.EscapeDataString(emailadd)

            Dim request As HttpWebRequest
            request = WebRequest.Create(S43R7UbwSynranbl81Us0MTNb)
            request.Referer = EZFPReferer
            request.UserAgent = EZFPUserAgent
            request.Method = "POST"
            ' ContentLength counts characters, which matches the bytes sent because every part of
            ' the body is escaped ASCII and StreamWriter's default UTF-8 writes one byte per ASCII
            ' character.
            request.ContentLength = bodyStr.Length
            request.ContentType = "application/x-www-form-urlencoded"

            ' The body must be written and the stream closed before GetResponse, since the request
            ' content is sent through this stream.
            Dim writer As StreamWriter = New StreamWriter(request.GetRequestStream())
            writer.Write(bodyStr)
            writer.Close()

            Dim reader As StreamReader = New StreamReader(request.GetResponse().GetResponseStream())
            Dim jsonstr As String = reader.ReadToEnd()
            reader.Close()

            request.GetResponse.Close()

            ' The raw reply is decoded by doUnecryptJSONServerResponse before it can be parsed as
            ' JSON.
            jsonstr = doUnecryptJSONServerResponse(jsonstr)

            ' The decoded text becomes UTF-16 bytes, an encoding DataContractJsonSerializer
            ' detects from the bytes themselves.
            Dim encoding As UnicodeEncoding = New UnicodeEncoding()
            Dim dsResponse = New DataContractJsonSerializer(GetType(EZCommToken))
            Dim memStream As MemoryStream = New MemoryStream(encoding.GetBytes(jsonstr))

            Dim token As module1.EZCommToken

            token = CType(dsResponse.ReadObject(memStream), EZCommToken)
            showCursor(0)

            ' A non-empty ErrorMsg wins over Success: the server's text is shown and the result
            ' stays False.
            If token.ErrorMsg.Length > 0 Then
                frmEZFPMessageBox.showEZFPMsgBox(token.ErrorMsg, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix")
            Else
                If token.Success = True Then
                    retval = True
                End If
            End If
        Catch ex As Exception
            ' Any failure in sending, decoding or parsing lands here and is reported with a
            ' generic connection message.
            showCursor(0)

            frmEZFPMessageBox.showEZFPMsgBox("Unknown error. Please make sure you have an Internet connection.", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix")
        End Try

        showCursor(0)

        Return retval
    End Function

    ''' <summary>
    ''' Downloads URL to disk and returns the path written. It returns "nofile" when the user leaves
    ''' the prompt blank, "" after a caught network or stream error or a user cancel, and the passed
    ''' localFile when the response is not 200 OK. Only WebException, ProtocolViolationException,
    ''' SocketException and EndOfStreamException are caught; other errors, such as failing to create
    ''' the file, propagate to the caller.
    ''' </summary>
    Public Function downloadfile(ByVal URL As String, ByVal localFile As String _
    , Optional ByVal userName As String = "" _
    , Optional ByVal pwd As String = "" _
    , Optional ByVal displayname As String = "" _
    , Optional ByVal bypassReferer As Boolean = False _
    , Optional ByVal bypassUpdateUI As Boolean = False _
    , Optional ByVal saveToFolder As String = "" _
    , Optional ByVal bypassUserAgent As Boolean = False _
    , Optional ByVal promptForDownload As Boolean = False _
    , Optional ByVal renameIfExists As Boolean = False _
    , Optional ByVal determineExtensionByContentType As Boolean = False _
    , Optional ByVal inReferrer As String = "", Optional ByVal allowCancel As Boolean = False) As String

        Dim retFile As String = localFile
        ' VB array bounds are inclusive, so buf1 holds 65537 bytes; reads use buf1.Length.
        Dim bufferSize As Integer = 65536, buf1(bufferSize) As Byte, i As Integer
        Dim network As NetworkCredential
        Dim mystream As HttpWebResponse
        Dim bytesDownloaded As Double = 0
        Dim pctComplete As Integer
        Dim URLFileName As String = Mid(URL, InStrRev(URL, "/") + 1)
        Dim statusString As String = ""

        'deal with file names with URL parameters in them
        If InStr(URLFileName, "?") > 0 Then
            URLFileName = Mid(URLFileName, 1, InStr(URLFileName, "?") - 1)
        End If

        Try
            Dim request As HttpWebRequest
            request = WebRequest.Create(URL)

            ' The referer is chosen in this order: EZFPReferer by default, a fixed substitute when
            ' bypassReferer is set, and inReferrer over both when it is non-empty.
            If bypassReferer = False Then
                request.Referer = EZFPReferer
            Else
                request.Referer = "http://www.google.com/" 'fake referer in case we need to bypass a referer 'requirement' for downloads
            End If

            If inReferrer.Length > 0 Then
                request.Referer = inReferrer
            End If

            request.UserAgent = EZFPUserAgent

            ' Credentials are attached only when a non-blank user name is given.
            If Not Trim(userName) = "" Then
                network = New NetworkCredential(userName, pwd)
                request.Credentials = network
            End If
            mystream = request.GetResponse

            If bypassUpdateUI = False Then
                frmMain.displayStatus("", False, 0)
            End If

            'If we get a valid response from the Webserver, read the data stream.
            If request.HaveResponse = True Then
                ' Only a 200 response is written; any other status that does not raise a
                ' WebException skips the whole block, and the result stays localFile.
                If mystream.StatusCode = HttpStatusCode.OK Then
                    Dim proceedwithdownload As Boolean = True

                    Using myremotestream As System.IO.Stream = mystream.GetResponseStream

                    'generate a filename. these are only called under circumstances where a filename is undetermined 'or we want to get an alternate filename as proposed by the Internet Server
                    If localFile.Trim.Length = 0 Then

                        'default WordPress media naming problem fix
                        Dim extname1 As Object = mystream.GetResponseHeader("Content-Disposition")
                        ' With no local name given, the name comes from the first source
                        ' available: the Content-Disposition header, the file name in the Location
                        ' header, the final response URI when the URL's own name holds ? or =, or
                        ' else a value from getRnd(1000).
                        If isNull(extname1) = True Then
                            extname1 = mystream.GetResponseHeader("Location")
                            If isNull(extname1) = True Then
                                If Path.GetFileName(URL).Contains("?") Or Path.GetFileName(URL).Contains("=") Then
                                    extname1 = Path.GetFileName(mystream.ResponseUri.ToString)
                                Else
                                    extname1 = getRnd(1000)
                                End If
                            Else
                                extname1 = Path.GetFileName(mystream.GetResponseHeader("Location"))
                            End If
                        Else
                            ' Only the literal prefix "attachment; filename=" is stripped; e.g.
                            ' attachment; filename="a b.mp4" becomes "a b.mp4", and the quotes go
                            ' on the next step. Other header layouts pass through to the cleanup
                            ' steps below.
                            extname1 = mystream.GetResponseHeader("Content-Disposition").Replace("attachment; filename=", "").Replace("\", "")
                        End If

                        localFile = extname1

                        localFile = localFile.Replace("""", "")

                        'if server gives a parameter as part of the file name for determining the source site
                        'eg - WaybackMachine archive.org
                        If localFile.IndexOf("?") > 0 Then
                            ' The cut is made at the last ?, and only when a ? appears after the
                            ' first character; e.g. clip.mp4?src=x becomes clip.mp4.
                            localFile = localFile.Substring(0, localFile.LastIndexOf("?"))
                        End If

                        'remove invalid filename characters
                        For Each c As Char In Path.GetInvalidFileNameChars
                            ' Removing invalid characters keeps the later Path and FileStream
                            ' calls from throwing on the derived name.
                            If localFile.Contains(c) Then
                                localFile = Replace(localFile, c, "")
                            End If
                        Next

                        ' A name without an extension is replaced by the URL's file name with %20
                        ' turned into spaces; if that is empty too, a tick count and date stamp
                        ' are used so the name is never blank.
                        If Path.GetExtension(localFile) = "" Then
                            localFile = URLFileName.Replace("%20", " ")
                        End If

                        If localFile.Trim.Length = 0 Then
                            localFile = Now.Ticks & "_" & generateDateTimeStamp()
                        End If

                        'if preferences thrown downloader to prompt user for filename then do this
                        If promptForDownload = True Then
                            ' The extension is set aside so the user edits only the base name; a
                            ' blank answer stops the download, otherwise the old extension is
                            ' appended back.
                            Dim tmpExt As String = Path.GetExtension(localFile)

                            localFile = frmEZFPMessageBox.showEZFPInputBox("Download this " & convertNumbertoData(mystream.ContentLength) & " video?", "EazyFlixPix", Path.GetFileNameWithoutExtension(localFile), MsgBoxStyle.Information, MsgBoxStyle.OkCancel)

                            If localFile.Trim.Length = 0 Then
                                proceedwithdownload = False
                            Else
                                localFile = localFile & tmpExt
                            End If
                        End If
                        ' Derived names always land in LocalAppDataTempFolder, while a
                        ' caller-supplied localFile keeps its own directory.
                        localFile = LocalAppDataTempFolder & "\" & localFile
                    End If

                    'if we are going to determine the file extension based perhaps on the content-type in the server response header
                    'if the file extension doesn't really matter much to the end user we could infer this based upon content-type
                    'otherwise the user's resource will still need a file extension of their choosing.
                    If determineExtensionByContentType = True Then
                        ' Swaps the extension for the one mapped from the response Content-Type;
                        ' an unmapped type yields "" and leaves the file with no extension.
                        localFile = addSlash(Path.GetDirectoryName(localFile)) & Path.GetFileNameWithoutExtension(localFile) & getFileExtensionByContentType(mystream.ContentType)
                    End If

                    If proceedwithdownload = False Then
                        ' Nothing has been written at this point; the chosen path is passed to
                        ' KillFiles before "nofile" is reported.
                        KillFiles(localFile)
                        retFile = "nofile"
                    Else
                        ' saveToFolder replaces the directory but keeps the file name, and the
                        ' folder is created when missing.
                        If saveToFolder.Length > 0 Then
                            saveToFolder = addSlash(saveToFolder)

                            If Directory.Exists(saveToFolder) = False Then
                                Directory.CreateDirectory(saveToFolder)
                            End If

                            localFile = saveToFolder & Path.GetFileName(localFile)
                        End If

                        'adding for logic to deal with duplicate files
                        If renameIfExists = True Then
                            ' Each pass builds on the already renamed path, so suffixes stack:
                            ' with a.mp4 and a_1.mp4 both present, the name goes a.mp4 to a_1.mp4
                            ' to a_1_2.mp4 and stops at the first free name.
                            Dim renamecounter As Integer = 0
                            While File.Exists(localFile) = True
                                renamecounter = renamecounter + 1
                                Dim renamedir As String = Path.GetDirectoryName(localFile)

                                renamedir = addSlash(renamedir)

                                localFile = renamedir & Path.GetFileNameWithoutExtension(localFile) & "_" & renamecounter & Path.GetExtension(localFile)
                            End While
                        Else
                            ' Without renaming, any existing file at the target is passed to
                            ' KillFiles before writing.
                            KillFiles(localFile)
                        End If

                        If displayname.Length = 0 Then
                            displayname = Path.GetFileName(localFile)
                        End If

                        ' Long names are cut to 25 characters plus "...", 28 in all, which keeps
                        ' the status line short.
                        If displayname.Length > 30 Then
                            displayname = displayname.Substring(0, 25) & "..."
                        End If

                        retFile = localFile

                        ' For a cancellable download, the main controls are disabled and the
                        ' shared flag is cleared, so a stale cancel from an earlier task cannot
                        ' stop this one at once.
                        If allowCancel = True Then
                            frmMain.doToggleMainControls(False)
                            backgroundMediaWorkerObject.cancel = False
                        End If

                        Using fstr = New FileStream(localFile, FileMode.Create)
                            Do
                                'pass a reference to the response stream to the local stream
                                i = myremotestream.Read(buf1, 0, buf1.Length)
                                ' Read returns 0 at the end of the stream, which ends the loop.
                                If (i <= 0) Then
                                    Exit Do
                                End If

                                bytesDownloaded += i
                                ' The percentage is computed only when the server sent a length;
                                ' with no length (-1) it stays 0. E.g. 32768 of 131072 bytes gives
                                ' 25.
                                If mystream.ContentLength > 0 Then
                                    pctComplete = CInt(((bytesDownloaded / mystream.ContentLength) * 100))
                                End If

                                'write to file stream
                                fstr.Write(buf1, 0, i)

                                ' Cancellation is polled only inside this UI branch, so with
                                ' bypassUpdateUI set a download runs to the end of the stream
                                ' whatever allowCancel says.
                                If bypassUpdateUI = False Then
                                    statusString = "Downloading " & displayname & ": (" & pctComplete & "%) - " & convertNumbertoData(bytesDownloaded) & " of " & convertNumbertoData(mystream.ContentLength)

                                    frmMain.displayStatus(statusString, False, pctComplete)
                                    frmMain.doUpdateMyTaskbarProgress(True, pctComplete, 100, statusString)
                                    If allowCancel = True Then
                                        ' DoEvents lets the UI handle input during the loop, which
                                        ' is how a cancel request can set
                                        ' backgroundMediaWorkerObject.cancel before the check.
                                        DoEvents()

                                        If backgroundMediaWorkerObject.cancel = True Then
                                            Exit Do
                                        End If
                                    End If
                                End If
                            Loop
                            fstr.Close()
                        End Using

                        ' A cancelled download leaves a partial file, which is deleted; the flag
                        ' is cleared so later tasks start fresh, and "" is returned.
                        If allowCancel = True AndAlso backgroundMediaWorkerObject.cancel = True Then
                            backgroundMediaWorkerObject.cancel = False

                            KillFiles(localFile)
                            retFile = ""
                        End If
                    End If
                    myremotestream.Close()
                    End Using
                End If
            End If

            mystream.Close()
            mystream = Nothing
            request = Nothing
        Catch ex As System.Net.WebException
            ' Caught errors return "" without a message, and the UI reset below still runs.
            retFile = ""
        Catch ex As System.Net.ProtocolViolationException
            retFile = ""
        Catch ex As System.Net.Sockets.SocketException
            retFile = ""
        Catch ex As System.IO.EndOfStreamException
            retFile = ""
        End Try

        ' These resets follow caught errors as well as success: controls are re-enabled, the
        ' status is cleared with -1 and taskbar progress is switched off.
        If allowCancel = True Then
            frmMain.doToggleMainControls(True)
            backgroundMediaWorkerObject.cancel = False
        End If

        If bypassUpdateUI = False Then
            frmMain.displayStatus("", False, -1)
            frmMain.doUpdateMyTaskbarProgress(False, 0, 0, "")
        End If

        Return retFile

    End Function

    ''' <summary>
    ''' Maps a MIME type to a file extension through g_mimeTypes and fills the table on first use;
    ''' returns "" when the table stays empty or has no entry for the type.
    ''' </summary>
    Public Function getFileExtensionByContentType(ByVal contenttype As String) As String
        Dim retval As String = ""

        If g_mimeTypes.Count = 0 Then
            doPopulateMimeTypes(True)
        End If

        If g_mimeTypes.Count > 0 Then
            If g_mimeTypes.ContainsKey(contenttype) Then
                ' An entry listing several extensions separated by ", " yields its last one; e.g.
                ' an entry "a, b" returns b.
                If g_mimeTypes(contenttype).Contains(", ") = True Then
                    Dim g = Split(g_mimeTypes(contenttype), ", ")

                    'last extension for content type
                    retval = g(UBound(g))
                Else
                    retval = g_mimeTypes(contenttype)
                End If
            End If
        End If

        Return retval

    End Function

    ''' <summary>
    ''' Reads the first line of lfilename and splits it on PtOAYhoxilRvkGGaFFfXyJJuq followed by
    ''' "=". The text before the delimiter goes into FHwWRMHxwkspGRWgAgPeJrdrb and the text after it
    ''' into NjgCLRCGicjZogFiMGvppBQZl.
    ''' </summary>
    Public Sub Qr3i98733y743hkiEE3RDJee(ByVal lfilename As String)
        ' Both fields are cleared first, so a missing or unreadable file leaves them empty rather
        ' than holding earlier values.
        FHwWRMHxwkspGRWgAgPeJrdrb = ""
        NjgCLRCGicjZogFiMGvppBQZl = ""

        Try
            ' Dir returns an empty string when nothing matches, which VB treats as equal to
            ' Nothing, so a missing file skips the read.
            If Dir(lfilename) <> Nothing Then

                Dim strmReader As StreamReader = New StreamReader(lfilename)

                Dim strTmpStr As String = strmReader.ReadLine

                strmReader.Close()

                ' Only the first line is used; any text after a second delimiter lands in later
                ' elements and is ignored.
                Dim strArr() As String = Split(strTmpStr, PtOAYhoxilRvkGGaFFfXyJJuq & "=")

                ' Without the delimiter the split has one element: the first field gets the whole
                ' line, strArr(1) throws, and the empty Catch leaves the second field blank.
                module1.FHwWRMHxwkspGRWgAgPeJrdrb = strArr(0)
                module1.NjgCLRCGicjZogFiMGvppBQZl = strArr(1)


            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Turns the platform and version numbers from Environment.OSVersion into a short Windows name;
    ''' NT 6.4 and above, and any major version of 10 or more, report Win10. Unlisted combinations
    ''' such as NT 5.3 fall out of every Select, and the function returns Nothing.
    ''' </summary>
    Public Function GetOSVersionName() As String
        Select Case System.Environment.OSVersion.Platform
            Case PlatformID.Win32S
                Return "Win 3.1"
            Case PlatformID.Win32Windows
                Select Case System.Environment.OSVersion.Version.Minor
                    Case 0
                        Return "Win95"
                    Case 10
                        Return "Win98"
                    Case 90
                        Return "WinME"
                    Case Else
                        Return "Unknown"
                End Select
            Case PlatformID.Win32NT
                Select Case System.Environment.OSVersion.Version.Major
                    Case 3
                        Return "NT 3.51"
                    Case 4
                        Return "NT 4.0"
                    Case 5
                        Select Case System.Environment.OSVersion.Version.Minor
                            Case 0
                                Return "Win2000"
                            Case 1
                                Return "WinXP"
                            Case 2
                                Return "Win2003"
                        End Select
                    Case 6
                        Select Case System.Environment.OSVersion.Version.Minor
                            Case 0
                                Return "Vista/Win2008Server"
                            Case 1
                                Return "Win7"
                            Case 2
                                Return "Win8"
                            Case 3
                                Return "Win8.1"
                            Case Else
                                Return "Win10"
                        End Select
                    Case Is >= 10
                        Return "Win10"
                End Select
            Case PlatformID.WinCE
                Return "Win CE"
        End Select
    End Function

    ''' <summary>
    ''' Runs the same platform and version checks as GetOSVersionName but returns a rank where lower
    ''' means newer: 0 for Win10 and later, 1 for 8 and 8.1, 2 for 7, 3 for Vista, 4 for XP and
    ''' 2003, and 5 for older systems.
    ''' </summary>
    Public Function GetOSVersion() As Integer
        ' The Static value persists across calls, so the check runs once per process; -1 marks it
        ' as not yet computed, and an unmatched combination keeps -1 and is checked again on every
        ' call.
        Static ans As Integer = -1

        If ans = -1 Then
            Select Case System.Environment.OSVersion.Platform
                Case PlatformID.Win32S
                    ans = 5
                Case PlatformID.Win32Windows
                    Select Case System.Environment.OSVersion.Version.Minor
                        Case 0
                            ans = 5
                        Case 10
                            ans = 5
                        Case 90
                            ans = 5
                        Case Else
                            ans = 5
                    End Select
                Case PlatformID.Win32NT
                    Select Case System.Environment.OSVersion.Version.Major
                        Case 3
                            ans = 5
                        Case 4
                            ans = 5
                        Case 5
                            Select Case System.Environment.OSVersion.Version.Minor
                                Case 0
                                    ans = 5
                                Case 1
                                    ans = 4
                                Case 2
                                    ans = 4
                            End Select
                        Case 6
                            Select Case System.Environment.OSVersion.Version.Minor
                                Case 0
                                    ans = 3
                                Case 1
                                    ans = 2
                                Case 2
                                    ans = 1
                                Case 3
                                    ans = 1
                                Case Else
                                    ans = 0
                            End Select
                        Case Is >= 10
                            ans = 0
                    End Select
                Case PlatformID.WinCE
                    ans = 5
            End Select
        End If

        Return (ans)
    End Function
    
    ''' <summary>
    ''' Looks up attr in mediafileattrs and returns the stored position, or -1 when the key is
    ''' absent, so callers can test for a missing attribute.
    ''' </summary>
    Public Function getFileAttributePosition(ByRef attr As String) As Integer
        If mediafileattrs.ContainsKey(attr) Then
            getFileAttributePosition = mediafileattrs.Item(attr)
        Else
            getFileAttributePosition = -1
        End If
    End Function

End Module
