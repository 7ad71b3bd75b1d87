' Runs the form's background-worker handlers for four separate jobs, which share state only
' through the global g_ structures. Download progress evaluates scripts in the wbICB browser
' document and records the outcome in g_downloadVideoParams; the completed handler then picks the
' next navigation step from the worker's result. The MPlayer worker runs the player three times
' with help arguments, and a shared output handler parses each line into three dictionaries; the
' completed handler must run after this to fill the advanced-settings list views. The preview
' workers make repeated passes over a snapshot of g_videoThumbPreviewDict, and the MP3 worker
' counts top-level mp3 files and offers to add the type.
Imports System.Data.SqlServerCe
Imports System.Data.OleDb
Imports System.Threading
Imports System.IO
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Runtime.CompilerServices
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits EZFPExtendedForm

    ''' <summary>
    ''' Progress codes are 1, 2 and 21; any other code does nothing. Each script evaluation sits in
    ''' its own Try, so a failing selector only skips that one value. Prefixing with "" turns a
    ''' Nothing script result into an empty string.
    ''' </summary>
    Private Sub bgwDownloadVideo_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwDownloadVideo.ProgressChanged

        ' A cancelled download leaves g_downloadVideoParams untouched.
        If bgwDownloadVideo.CancellationPending Then
            Exit Sub
        End If

        Select Case e.ProgressPercentage
            Case 1
                ' A nonzero processcode means an earlier step already ended or failed the attempt,
                ' so later progress reports are ignored until it is reset to 0.
                If g_downloadVideoParams.processcode <> 0 Then
                    Exit Sub
                End If
                Try
                    g_downloadVideoParams.msg = "" & wbICB.Document.InvokeScript("eval", New Object() {g_downloadVideoSelectors.p(18)})
                Catch ex As Exception

                End Try
                Try
                    ' Any non-blank text from this selector counts as a page error and marks the
                    ' attempt with code 99, while the text itself is kept in errormsg.
                    g_downloadVideoParams.errormsg = "" & wbICB.Document.InvokeScript("eval", New Object() {g_downloadVideoSelectors.p(0)})
                    If g_downloadVideoParams.errormsg.Trim.Length > 0 Then
                        g_downloadVideoParams.processcode = 99
                    End If
                Catch ex As Exception

                End Try
                Try
                    ' A positive numeric script result overrides errormsg with "CAPTCHA", even
                    ' when the previous selector already stored other text.
                    If wbICB.Document.InvokeScript("eval", New Object() {g_downloadVideoSelectors.p(19)}) > 0 Then
                        g_downloadVideoParams.processcode = 99
                        g_downloadVideoParams.errormsg = "CAPTCHA"
                    End If
                Catch ex As Exception

                End Try
                Exit Select

            Case 2
                If g_downloadVideoParams.processcode <> 0 Then
                    Exit Sub
                End If
                Try
                    g_downloadVideoParams.href = "" & wbICB.Document.InvokeScript("eval", New Object() {g_downloadVideoSelectors.p(20)})
                Catch ex As Exception

                End Try
                Try
                    g_downloadVideoParams.errormsg = "" & wbICB.Document.InvokeScript("eval", New Object() {g_downloadVideoSelectors.p(0)})
                    If g_downloadVideoParams.errormsg.Trim.Length > 0 Then
                        g_downloadVideoParams.processcode = 99
                    End If
                Catch ex As Exception

                End Try

                ' Neither a link nor an error was found, so this checks whether the page is still
                ' converting. When it is, the status is refreshed and processcode goes back to 0;
                ' the Boolean result is not used here.
                If g_downloadVideoParams.errormsg.Trim.Length = 0 And g_downloadVideoParams.href.Trim.Length = 0 Then
                    checkVideoDownloadTicket()
                End If
                Exit Select
            Case 21 'check to see if were converting video
                Try
                    ' False means the conversion indicator (p(14) > 0) is gone or could not be
                    ' evaluated, and this reporting code turns that into a "Timed out" failure.
                    If checkVideoDownloadTicket() = False Then
                        g_downloadVideoParams.processcode = 99
                        g_downloadVideoParams.errormsg = "Timed out"

                    End If
                Catch ex1 As Exception

                End Try
                Exit Select

        End Select


    End Sub

    ''' <summary>
    ''' Returns True only when the p(14) script yields a positive number. In that case it shows a
    ''' progress message, resets processcode to 0 and restarts the elapsed timer. Any exception, or
    ''' a non-positive value, returns False without changing state.
    ''' </summary>
    Private Function checkVideoDownloadTicket() As Boolean
        Dim FunctionResult As Boolean = False

        Try
            If wbICB.Document.InvokeScript("eval", New Object() {g_downloadVideoSelectors.p(14)}) > 0 Then

                Dim str As String = ""
                Dim msg As String = ""
                ' The selectors are tried in order p(15), then p(16), then p(17), each only if the
                ' one before gave blank text. The label is "Converting: " for the first and
                ' "Processing: " for the other two.
                Try
                    msg = "Converting: "
                    str = "" & wbICB.Document.InvokeScript("eval", New Object() {g_downloadVideoSelectors.p(15)})
                    If str.Trim.Length = 0 Then
                        msg = "Processing: "
                        str = "" & wbICB.Document.InvokeScript("eval", New Object() {g_downloadVideoSelectors.p(16)})
                        If str.Trim.Length = 0 Then
                            msg = "Processing: "
                            str = "" & wbICB.Document.InvokeScript("eval", New Object() {g_downloadVideoSelectors.p(17)})
                        End If
                    End If

                Catch ex As Exception

                End Try

                ' "0%" is treated like no value, so the generic message is shown instead. For
                ' example, p(15) giving "42%" shows "Converting: 42%", while "0%" shows "Video is
                ' being converted...".
                If str.Trim.Length > 0 And str.Trim.Equals("0%") = False Then
                    displayStatus(msg & str, False, -1, False)
                Else
                    displayStatus("Video is being converted...", False, -1, False)
                End If
                g_downloadVideoParams.processcode = 0
                elapsedTimerInit()
                FunctionResult = True

            End If
        Catch ex As Exception

        End Try
        Return FunctionResult
    End Function


    ''' <summary>
    ''' Maps the download worker's result to a navigation step: 1 goes to step 48 and 2 to step 49.
    ''' Any other result, including Nothing (CInt gives 0), does nothing.
    ''' </summary>
    Private Sub bgwDownloadVideo_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwDownloadVideo.RunWorkerCompleted

        If bgwDownloadVideo.CancellationPending Then
            Exit Sub
        End If

        Select Case CInt(e.Result)
            Case 1 '---download video
                doMovieNavigate(48, "")
                Exit Select
            Case 2 '---re-try
                doMovieNavigate(49, "")
                Exit Select
        End Select

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Each of the three help runs must finish before the next starts,
    ''' because mplayerproc_DataReceived picks the target dictionary from the sending process's
    ''' Arguments. Any exception ends the scan and keeps whatever entries were parsed so far.
    ''' </summary>
    Private Sub bgwMPlayerSettings_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwMPlayerSettings.DoWork
        Dim mplayerproc As Process = Nothing
        Try

            ' When the cache call returns True, no process is run and the dictionaries are left
            ' exactly as that call left them.
            If doGetMPlayerSettingsCache() = True Then
                Exit Sub
            End If

            Dim mPlayerProgramFullPathName As String = e.Argument

            ' The dictionaries are created on first use and cleared on every run, so entries from
            ' an earlier scan never mix with this one.
            If IsNothing(g_MPlayerSettings.mplayer_demuxer) = True Then
                g_MPlayerSettings.mplayer_demuxer = New Dictionary(Of String, String)
            End If
            If IsNothing(g_MPlayerSettings.mplayer_video) = True Then
                g_MPlayerSettings.mplayer_video = New Dictionary(Of String, String)
            End If
            If IsNothing(g_MPlayerSettings.mplayer_audio) = True Then
                g_MPlayerSettings.mplayer_audio = New Dictionary(Of String, String)
            End If

            g_MPlayerSettings.mplayer_demuxer.Clear()
            g_MPlayerSettings.mplayer_video.Clear()
            g_MPlayerSettings.mplayer_audio.Clear()

            mplayerproc = New Process
            mplayerproc.EnableRaisingEvents = True
            ' Output lines arrive on a separate thread through this handler. Standard error is
            ' redirected but never read.
            AddHandler mplayerproc.OutputDataReceived, AddressOf mplayerproc_DataReceived
            With mplayerproc
                .StartInfo.ErrorDialog = False
                .StartInfo.UseShellExecute = False
                .StartInfo.FileName = mPlayerProgramFullPathName
                .StartInfo.CreateNoWindow = True
                .StartInfo.RedirectStandardOutput = True
                .StartInfo.RedirectStandardError = True
                .StartInfo.UseShellExecute = False
                .StartInfo.Arguments = "-demuxer help"
                .Start()
                .BeginOutputReadLine()
                ' WaitForExit is called only after BeginOutputReadLine, so the redirected output
                ' is drained while the process runs and the wait is not left waiting on a full
                ' pipe.
                .WaitForExit()
            End With
            mplayerproc.Dispose()
            mplayerproc = Nothing

            mplayerproc = New Process
            mplayerproc.EnableRaisingEvents = True
            AddHandler mplayerproc.OutputDataReceived, AddressOf mplayerproc_DataReceived
            With mplayerproc
                .StartInfo.ErrorDialog = False
                .StartInfo.UseShellExecute = False
                .StartInfo.FileName = mPlayerProgramFullPathName
                .StartInfo.CreateNoWindow = True
                .StartInfo.RedirectStandardOutput = True
                .StartInfo.RedirectStandardError = True
                .StartInfo.UseShellExecute = False
                .StartInfo.Arguments = "-vc help"
                .Start()
                .BeginOutputReadLine()
                .WaitForExit()
            End With
            mplayerproc.Dispose()
            mplayerproc = Nothing

            mplayerproc = New Process
            mplayerproc.EnableRaisingEvents = True
            AddHandler mplayerproc.OutputDataReceived, AddressOf mplayerproc_DataReceived
            With mplayerproc
                .StartInfo.ErrorDialog = False
                .StartInfo.UseShellExecute = False
                .StartInfo.FileName = mPlayerProgramFullPathName
                .StartInfo.CreateNoWindow = True
                .StartInfo.RedirectStandardOutput = True
                .StartInfo.RedirectStandardError = True
                .StartInfo.UseShellExecute = False
                .StartInfo.Arguments = "-ac help"
                .Start()
                .BeginOutputReadLine()
                .WaitForExit()
            End With

            Do While mplayerproc.HasExited = False
                '--- let the thread finish...
            Loop
            mplayerproc.Dispose()
            mplayerproc = Nothing
        Catch ex As Exception
            If mplayerproc IsNot Nothing Then mplayerproc.Dispose()

        End Try
    End Sub
    ''' <summary>
    ''' Runs after the MPlayer scan and copies saved settings and the three parsed dictionaries into
    ''' frmAdvancedVideoSettings. One Try wraps everything, so a failure stops the rest of the
    ''' filling quietly.
    ''' </summary>
    Private Sub bgwMPlayerSettings_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwMPlayerSettings.RunWorkerCompleted
        Try
            Dim str As String = getConfigValueByParam("v3commandline")
            If str <> "" Then
                frmAdvancedVideoSettings.txtv3MediaPlayerCommandLine.Text = str
            End If
            ' The saved command is read before the driver is handled, so it can be re-applied
            ' after the driver selection below.
            Dim cmd As String = getConfigValueByParam("v3outputdrivercmd")
            str = getConfigValueByParam("v3outputdriver")
            If str <> "" Then
                frmAdvancedVideoSettings.cmboMplayerVideoOutputDriver.Text = str
            Else
                ' With no saved driver and GetOSVersion() of at least 4, "directx" is saved and
                ' shown with the command "-vo directx". Other OS versions leave the driver box
                ' unchanged.
                If GetOSVersion() >= 4 Then
                    setConfigValueByParam("v3outputdriver", "directx", Nothing, False, False)
                    frmAdvancedVideoSettings.cmboMplayerVideoOutputDriver.Text = "directx"
                    frmAdvancedVideoSettings.txtOutputDriverCmd.Text = "-vo directx"
                End If
            End If
            ' After the driver, whose choice puts (and saves) its own command in the box.
            If cmd <> "" Then
                frmAdvancedVideoSettings.txtOutputDriverCmd.Text = cmd
            End If

            ' This is set from the saved "v3fontconfig" value every time the handler runs.
            frmAdvancedVideoSettings.chkMplayerDisableFontConfig.Checked = getConfigValueBooleanByParam("v3fontconfig")

            Dim lst As List(Of String)

            ' Each list view is rebuilt the same way: a fixed "(none)"/"auto-detect" row first,
            ' then the dictionary keys in sorted order with their descriptions. Every key cell is
            ' named "key" and every description cell "value".
            frmAdvancedVideoSettings.lstvDemuxer.Items.Clear()
            lst = g_MPlayerSettings.mplayer_demuxer.Keys.ToList
            lst.Sort()
            Dim lstvi As ListViewItem

            lstvi = frmAdvancedVideoSettings.lstvDemuxer.Items.Add("(none)")
            lstvi.Name = "key"
            lstvi.SubItems.Add("auto-detect")
            lstvi.SubItems(1).Name = "value"
            For Each docEntry As String In lst
                lstvi = frmAdvancedVideoSettings.lstvDemuxer.Items.Add(docEntry)
                lstvi.Name = "key"
                lstvi.SubItems.Add(g_MPlayerSettings.mplayer_demuxer.Item(docEntry).ToString)
                lstvi.SubItems(1).Name = "value"
            Next

            frmAdvancedVideoSettings.lstvVideoCodec.Items.Clear()
            lst = g_MPlayerSettings.mplayer_video.Keys.ToList
            lst.Sort()

            lstvi = frmAdvancedVideoSettings.lstvVideoCodec.Items.Add("(none)")
            lstvi.Name = "key"
            lstvi.SubItems.Add("auto-detect")
            lstvi.SubItems(1).Name = "value"
            For Each docEntry As String In lst
                lstvi = frmAdvancedVideoSettings.lstvVideoCodec.Items.Add(docEntry)
                lstvi.Name = "key"
                lstvi.SubItems.Add(g_MPlayerSettings.mplayer_video.Item(docEntry).ToString)
                lstvi.SubItems(1).Name = "value"
            Next


            frmAdvancedVideoSettings.lstvAudioCodec.Items.Clear()
            lst = g_MPlayerSettings.mplayer_audio.Keys.ToList
            lst.Sort()

            lstvi = frmAdvancedVideoSettings.lstvAudioCodec.Items.Add("(none)")
            lstvi.Name = "key"
            lstvi.SubItems.Add("auto-detect")
            lstvi.SubItems(1).Name = "value"
            For Each docEntry As String In lst
                lstvi = frmAdvancedVideoSettings.lstvAudioCodec.Items.Add(docEntry)
                lstvi.Name = "key"
                lstvi.SubItems.Add(g_MPlayerSettings.mplayer_audio.Item(docEntry).ToString)
                lstvi.SubItems(1).Name = "value"
            Next

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Handles output from all three help runs. Lines are told apart only by the sender's
    ''' Arguments, so the three runs must not overlap.
    ''' </summary>
    Private Sub mplayerproc_DataReceived(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        ' The Static counter persists across calls and across processes. It resets on each line
        ' containing "MPlayer Team", so that line and the four after it (counts 1 to 5) are
        ' skipped, and parsing starts with the sixth line. This relies on every run printing that
        ' banner again.
        Static mplayerBeginHit As Integer = 0

        Dim dloc As Integer
        Dim key As String
        Dim val As String

        ' Null data marks the end of the stream, and blank lines are skipped without advancing the
        ' counter.
        If e.Data Is Nothing = False Then
            Dim tmpstr As String = e.Data.Trim
            If tmpstr.Length > 0 Then
                '--- mPlayer Help
                Try
                    If InStr(tmpstr, "MPlayer Team") > 0 Then mplayerBeginHit = 0
                    mplayerBeginHit += 1
                    If mplayerBeginHit > 5 Then
                        Dim commandStr As String = DirectCast(sender, Diagnostics.Process).StartInfo.Arguments
                        Select Case commandStr
                            Case "-demuxer help"
                                ' The key is the text before the first space, and the value is
                                ' what follows the next token. For example, "abc 1 some text"
                                ' gives key "abc" and value "some text". A line with no space
                                ' makes dloc 0, so Mid throws and the catch below skips the line.
                                dloc = InStr(tmpstr, " ")
                                key = Mid(tmpstr, 1, dloc - 1).Trim
                                tmpstr = Mid(tmpstr, dloc).Trim
                                dloc = InStr(tmpstr, " ")
                                val = Mid(tmpstr, dloc).Trim

                                ' On a duplicate key the first line seen wins and later ones are
                                ' ignored.
                                If g_MPlayerSettings.mplayer_demuxer.ContainsKey(key) = False Then
                                    g_MPlayerSettings.mplayer_demuxer.Add(key, val)
                                End If
                                Exit Select
                            Case "-vc help"
                                ' Codec lines skip one more token than demuxer lines. For example,
                                ' "abc x y desc words" gives key "abc" and value "desc words".
                                dloc = InStr(tmpstr, " ")
                                key = Mid(tmpstr, 1, dloc - 1).Trim
                                tmpstr = Mid(tmpstr, dloc).Trim
                                dloc = InStr(tmpstr, " ")
                                tmpstr = Mid(tmpstr, dloc).Trim
                                dloc = InStr(tmpstr, " ")
                                val = Mid(tmpstr, dloc).Trim
                                If g_MPlayerSettings.mplayer_video.ContainsKey(key) = False Then
                                    g_MPlayerSettings.mplayer_video.Add(key, val)
                                End If
                                Exit Select
                            Case "-ac help"
                                ' Audio codec lines use the same three-step split as video codecs,
                                ' and keep the first value seen for a repeated key.
                                dloc = InStr(tmpstr, " ")
                                key = Mid(tmpstr, 1, dloc - 1).Trim
                                tmpstr = Mid(tmpstr, dloc).Trim
                                dloc = InStr(tmpstr, " ")
                                tmpstr = Mid(tmpstr, dloc).Trim
                                dloc = InStr(tmpstr, " ")
                                val = Mid(tmpstr, dloc).Trim

                                If g_MPlayerSettings.mplayer_audio.ContainsKey(key) = False Then
                                    g_MPlayerSettings.mplayer_audio.Add(key, val)
                                End If
                                Exit Select
                        End Select
                    End If
                Catch ex As Exception

                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Makes repeated full passes over a snapshot of g_videoThumbPreviewDict. The loop continues
    ''' until a pass creates no new palette file, or cancellation is pending.
    ''' </summary>
    Private Sub bgwVideoPreviewHoverThumnailsPalette_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwVideoPreviewHoverThumnailsPalette.DoWork
        ' An empty dictionary ends the worker at once, without setting e.Cancel.
        If g_videoThumbPreviewDict.Count = 0 Then Exit Sub

        Dim firstPass As Boolean = True
        Dim paletteName As String = ""
        ' One fixed temp file is reused for every video, so it is deleted before each generation
        ' and renamed away after it.
        Dim tmpFullPathFilename As String = LocalAppDataTempFolder & "\tmppalette.png"

        While firstPass = True
            firstPass = False
            ' ToList iterates a snapshot, so entries added or removed during the pass do not break
            ' the For Each.
            For Each b As module2.videoThumbPreviewData In g_videoThumbPreviewDict.Values.ToList

                ' A video already has its palette when a file exists at palette_<id>.png, and such
                ' videos are skipped.
                paletteName = LocalAppDataTempFolder & "\palette_" & CStr(b.id) & ".png"
                If File.Exists(paletteName) = False Then

                    b.ezfphoverpreviewvideoduration = e.Argument
                    Dim g_movieThumbPreviewObject As New movieThumbPreviewObject
                    g_movieThumbPreviewObject.duration = b.duration
                    g_movieThumbPreviewObject.hoverseconds = 1

                    g_movieThumbPreviewObject.thumbnailname = getVideoThumbnailPreviewFilename(b.videoname, False)

                    ' No palette is attempted once the preview thumbnail itself exists.
                    If File.Exists(g_movieThumbPreviewObject.thumbnailname) = False Then
                        Try
                            KillFiles(tmpFullPathFilename, False)

                            doGenerateVideoHoverPreview(b, g_movieThumbPreviewObject, True, tmpFullPathFilename)

                            ' Only a newly created palette sets firstPass, which causes another
                            ' full pass. A generation that produces no file does not, so the loop
                            ' ends after a pass that creates nothing.
                            If File.Exists(tmpFullPathFilename) = True AndAlso File.Exists(paletteName) = False Then
                                Rename(tmpFullPathFilename, paletteName)
                                firstPass = True
                            End If
                        Catch ex As Exception

                        End Try

                    End If
                End If

                '--- check to see if file is being opened...
                If playingExternalMediaPlayer = True Or playingInternalMediaPlayer = True Then
                    ' Starting playback in either player calls the stop routine, and this loop
                    ' then exits through the cancellation checks below if that routine has
                    ' requested cancellation.
                    doStopVideoThumbnailHoverPreviewBackgroundGenerationProcess()
                End If

                If bgwVideoPreviewHoverThumnailsPalette.CancellationPending = True Then
                    Exit For
                End If

            Next
            If bgwVideoPreviewHoverThumnailsPalette.CancellationPending = True Then
                Exit While
            End If
        End While

        ' e.Cancel tells RunWorkerCompleted that the pass ended early rather than finishing.
        If bgwVideoPreviewHoverThumnailsPalette.CancellationPending = True Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Same pass structure, driven by b.completed. An item counts as done once it has been
    ''' handled, whether its preview file exists, generation made it or generation failed, so a
    ''' video whose preview cannot be made is not retried forever. doThumbnailPreviewWorkerCommand(2,
    ''' ...) is sent after every item that was handled, whether it succeeded or not.
    ''' </summary>
    Private Sub bgwVideoPreviewHoverThumnails_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwVideoPreviewHoverThumnails.DoWork
        ' An empty dictionary exits without work and without cancelling, so the completed handler
        ' then clears the dictionary.
        If g_videoThumbPreviewDict.Count = 0 Then Exit Sub

        Dim firstPass As Boolean = True

        While firstPass = True
            firstPass = False
            For Each b As module2.videoThumbPreviewData In g_videoThumbPreviewDict.Values.ToList
                ' Finding any unfinished item forces another pass, so the loop ends only after a
                ' pass in which every item was already completed.
                If b.completed = False Then
                    firstPass = True

                    ' The worker's argument is copied onto each item before generation.
                    b.ezfphoverpreviewvideoduration = e.Argument
                    Dim g_movieThumbPreviewObject As New movieThumbPreviewObject
                    g_movieThumbPreviewObject.duration = b.duration
                    g_movieThumbPreviewObject.hoverseconds = 1

                    g_movieThumbPreviewObject.thumbnailname = getVideoThumbnailPreviewFilename(b.videoname, False)

                    ' An existing preview file counts as done without generating it again.
                    If File.Exists(g_movieThumbPreviewObject.thumbnailname) = False Then

                        doGenerateVideoHoverPreview(b, g_movieThumbPreviewObject, False, "")

                    End If
                    ' The item is marked completed even when generation made no file, and the
                    ' worker is then notified with command 2 and the item's id.
                    b.completed = True
                    doThumbnailPreviewWorkerCommand(2, CStr(b.id), b)

                End If

                '--- check to see if file is being opened...
                If playingExternalMediaPlayer = True Or playingInternalMediaPlayer = True Then
                    doStopVideoThumbnailHoverPreviewBackgroundGenerationProcess()
                End If

                If bgwVideoPreviewHoverThumnails.CancellationPending = True Then
                    Exit For
                End If
            Next
            If bgwVideoPreviewHoverThumnails.CancellationPending = True Then
                Exit While
            End If
        End While

        If bgwVideoPreviewHoverThumnails.CancellationPending = True Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' A cancelled run leaves the dictionary and its completed flags intact for a later restart.
    ''' Otherwise any item still not completed, such as one added while the worker ran, starts the
    ''' process again, and only a fully completed dictionary is cleared.
    ''' </summary>
    Private Sub bgwVideoPreviewHoverThumnails_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwVideoPreviewHoverThumnails.RunWorkerCompleted
        If e.Cancelled = True Then Exit Sub


        Dim moreWork As Boolean = False
        For Each b As module2.videoThumbPreviewData In g_videoThumbPreviewDict.Values.ToList
            If b.completed = False Then
                moreWork = True
                Exit For
            End If
        Next

        If moreWork = True Then
            doStartVideoThumbnailHoverPreviewBackgroundGenerationProcess()
        Else
            '--- clean up - no more work to do....
            g_videoThumbPreviewDict.Clear()
        End If

    End Sub
    ''' <summary>
    ''' The search covers only the top level of the folder passed as the argument. The count is
    ''' handed to RunWorkerCompleted through e.Result.
    ''' </summary>
    Private Sub bgwMP3Check_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwMP3Check.DoWork

        Dim possibleMP3List As IEnumerable(Of String) = SafeEnumerateFiles(e.Argument, "*.mp3", IO.SearchOption.TopDirectoryOnly)
        Dim numberOfMP3FilesFound As Integer = possibleMP3List.Select(Function(chkFile) chkFile).Count
        e.Result = numberOfMP3FilesFound

    End Sub

    ''' <summary>
    ''' The check flag is saved as soon as any mp3 is found, before the user answers, so the
    ''' question is recorded as asked whatever the reply.
    ''' </summary>
    Private Sub bgwMP3Check_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwMP3Check.RunWorkerCompleted
        If e.Cancelled = True Then
            Exit Sub
        End If

        Dim res As Integer = CInt(e.Result)
        If res > 0 Then
            setConfigValueByParam("mp3configcheck", "X", Nothing, False, False)
            Call checkFolderForMP3s("", True)
            Dim str As String = "MP3 files were found in this folder. RenreTec can also import and play mp3s." & vbCrLf & vbCrLf & "Would you like to add <b>MP3</b> as a file type and import them?"
            If frmEZFPMessageBox.showEZFPMsgBox(str, MsgBoxStyle.Question, MsgBoxStyle.YesNo, "RenreTec", "", False, False, Me, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                Dim tpstr As String = frmSettings.txtVideoFileTypes.Text.Trim
                ' A trailing semicolon is removed before ";mp3" is appended, so "avi;mkv;" becomes
                ' "avi;mkv;mp3" rather than containing an empty entry. The new types are then
                ' applied and a content refresh is triggered.
                If tpstr.EndsWith(";") = True Then
                    tpstr = tpstr.Substring(0, tpstr.Length - 1)
                End If
                frmSettings.txtVideoFileTypes.Text = tpstr & ";mp3"
                Call frmSettings.doUpdateVideoFileTypes()
                doTriggerRefreshContentEvent()
            End If

        End If

    End Sub

End Class
