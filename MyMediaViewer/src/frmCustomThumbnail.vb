' Collects layout, font, colour and header options for a video thumbnail sheet, then builds one
' sheet for a single video or queues every selected grid video for batch generation. Load restores
' the options from config keys ezfpcthumb_1 to ezfpcthumb_16 only when the marker ezfpcustomthumb
' equals "X", and FormClosed writes the same keys back in the same formats, so both methods must
' change together. Before any work is done, initCustomVidThumbConfig copies the controls into the
' shared vtc settings, and cbGo_Click then passes them on to a VideoThumbnailCreator or to
' frmMakeVidThumbs. Fonts are carried as "name:size:bold:italic:underline" strings and colours as
' HTML strings in both config and vtc.
Imports System.IO
Public Class frmCustomThumbnail
    Inherits MyMediaViewer.EZFPManagedContainer

    ''' <summary>
    ''' Selects folder mode (True) or single-file mode (False). Load, cbSelectThumbname_Click,
    ''' cbGo_Click and the filename LostFocus handler all read it, so it must be set before the form
    ''' loads.
    ''' </summary>
    Public bmultifile As Boolean = False
    ''' <summary>
    ''' Holds the directory of the last output path, captured in FormClosing. A later Load on this
    ''' instance uses it as the default folder in place of My Pictures.
    ''' </summary>
    Dim mySaveFolder As String = ""

    ''' <summary>
    ''' The dialog opens on the current thumbnail font. A new font is accepted only when getFontFile
    ''' finds something for its name. Any exception raised by the dialog or the lookup is reported
    ''' as a font-type problem, and the previous font is kept.
    ''' </summary>
    Private Sub cbSelectThumbFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSelectThumbFont.Click
        With FontDialog1
            .Font = txtThumbFont.Font
            Try
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' An empty result means the font name could not be mapped, so txtThumbFont
                    ' keeps its old font and text.
                    If getFontFile(.Font.Name) <> "" Then
                        txtThumbFont.Font = .Font
                        ' Setting Text triggers txtThumbFont_TextChanged, which updates the
                        ' visible display box. If only the style changes, the text is the same, so
                        ' that handler is also called directly.
                        txtThumbFont.Text = .Font.Name + " " + CStr(.Font.Size) + "pt"
                        txtThumbFont_TextChanged(txtThumbFont, EventArgs.Empty)
                    Else
                        frmEZFPMessageBox.showEZFPMsgBox("Unable to map font, please choose a different font.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                    End If
                End If
            Catch ex As Exception
                frmEZFPMessageBox.showEZFPMsgBox("Only TrueType fonts are supported, please choose a different font.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End Try
        End With
    End Sub

    Private Sub cbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Works like the thumbnail font handler. Assigning Text fires txtTimestampFont_TextChanged,
    ''' which refreshes the timestamp display box only when the text actually changes.
    ''' </summary>
    Private Sub cbSelectTimestampFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSelectTimestampFont.Click
        With FontDialog1
            .Font = txtTimestampFont.Font
            Try
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    If getFontFile(.Font.Name) <> "" Then
                        txtTimestampFont.Font = .Font
                        ' Gives text such as "Arial 12pt". FormClosed and initCustomVidThumbConfig
                        ' read the Font object rather than this text.
                        txtTimestampFont.Text = .Font.Name + " " + CStr(.Font.Size) + "pt"
                    Else
                        frmEZFPMessageBox.showEZFPMsgBox("Unable to map font, please choose a different font.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                    End If
                End If
            Catch ex As Exception
                frmEZFPMessageBox.showEZFPMsgBox("Only TrueType fonts are supported, please choose a different font.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End Try
        End With
    End Sub

    ''' <summary>
    ''' In folder mode the box receives the chosen folder with a trailing slash from addSlash. In
    ''' single-file mode it receives a file path that always ends in .jpg.
    ''' </summary>
    Private Sub cbSelectThumbname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSelectThumbname.Click
        If bmultifile Then
            If globalShowFolderBrowserDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtCustomThumbnailFilename.Text = addSlash(frmFolderBrowser.txtSelectedFolder.Text)
            End If
        Else
            With SaveFileDialog1
                .FileName = ""
                .FilterIndex = 1
                .Title = "New thumbnail name"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    txtCustomThumbnailFilename.Text = .FileName
                    ' The check ignores case, so "sheet.JPG" is kept as it is, "sheet" becomes
                    ' "sheet.jpg", and "sheet.png" becomes "sheet.png.jpg".
                    If RightS(LCase(txtCustomThumbnailFilename.Text), 4) <> ".jpg" Then
                        txtCustomThumbnailFilename.Text &= ".jpg"
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Clears the bProcessingCustomVideoThumbs flag that Load set, then saves every option so the
    ''' next Load can restore it. FormClosing has already run by this point.
    ''' </summary>
    Private Sub frmCustomThumbnail_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Dim v As String
            bProcessingCustomVideoThumbs = False
            'save config with header details:
            setConfigValueByParam("ezfpcthumb_1", txtVidThumbCols.Value, Nothing, False, False)
            setConfigValueByParam("ezfpcthumb_2", txtVidThumbRows.Value, Nothing, False, False)
            setConfigValueByParam("ezfpcthumb_3", txtVidThumbHeight.Value, Nothing, False, False)
            setConfigValueByParam("ezfpcthumb_4", txtVidThumbWidth.Value, Nothing, False, False)
            setConfigValueByParam("ezfpcthumb_5", txtVideoThumbBorderWidth.Value, Nothing, False, False)
            setConfigValueByParam("ezfpcthumb_6", cmboVTTimeStamp.Text, Nothing, False, False)
            ' The value is always True whatever chkUseThumbLogo shows, so Load always restores
            ' that box checked.
            setConfigValueByParam("ezfpcthumb_7", True, Nothing, False, False)
            setConfigValueByParam("ezfpcthumb_8", chkVidThumbDisplayFileName.Checked, Nothing, False, False)
            setConfigValueByParam("ezfpcthumb_9", chkVidThumbDisplayFileSize.Checked, Nothing, False, False)
            setConfigValueByParam("ezfpcthumb_10", chkVidThumbDisplayDuration.Checked, Nothing, False, False)
            setConfigValueByParam("ezfpcthumb_11", chkVidThumbDisplayResolution.Checked, Nothing, False, False)
            ' Rebuilding the colour from R, G and B drops alpha and any known-colour name, so
            ' ToHtml gives a hex string; for example R=255, G=0, B=0 gives "#FF0000". Load turns
            ' it back with ColorTranslator.FromHtml.
            setConfigValueByParam("ezfpcthumb_12", ColorTranslator.ToHtml(Color.FromArgb(thumbbackcolor.BackColor.R, thumbbackcolor.BackColor.G, thumbbackcolor.BackColor.B)), Nothing, False, False)
            setConfigValueByParam("ezfpcthumb_13", ColorTranslator.ToHtml(Color.FromArgb(thumbforecolor.BackColor.R, thumbforecolor.BackColor.G, thumbforecolor.BackColor.B)), Nothing, False, False)
            With txtThumbFont
                ' Produces text such as "Arial:15.75:True:False:False". Load splits this on ":"
                ' and reads fields 0 to 4 in this order, so the field order must not change.
                v = .Font.Name + ":" + CStr(.Font.Size) + ":" + CStr(.Font.Bold) + ":" + CStr(.Font.Italic) + ":" + CStr(.Font.Underline)
                setConfigValueByParam("ezfpcthumb_14", v, Nothing, False, False)
            End With
            'save timestamp font config:
            With txtTimestampFont
                v = .Font.Name + ":" + CStr(.Font.Size) + ":" + CStr(.Font.Bold) + ":" + CStr(.Font.Italic) + ":" + CStr(.Font.Underline)
                setConfigValueByParam("ezfpcthumb_15", v, Nothing, False, False)
            End With
            ' The marker that makes Load restore these keys is written here. If any earlier write
            ' throws, this write and every later one are skipped, and the empty Catch hides the
            ' error.
            setConfigValueByParam("ezfpcustomthumb", "X", Nothing, False, False)
            setConfigValueByParam("ezfpcthumb_16", chkDisplayThumbHeader.Checked, Nothing, False, False)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs before FormClosed. It restores the player's topmost state that Load turned off and
    ''' remembers the output directory; for example "C:\Pics\a.jpg" and "C:\Pics\" both give
    ''' "C:\Pics".
    ''' </summary>
    Private Sub frmCustomThumbnail_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        doToggleTopMostV3Player(True)
        If txtCustomThumbnailFilename.Text.Trim.Length > 0 Then mySaveFolder = Path.GetDirectoryName(txtCustomThumbnailFilename.Text.Trim)
    End Sub

    ''' <summary>
    ''' Sets bProcessingCustomVideoThumbs and lowers the player's topmost state; FormClosed and
    ''' FormClosing undo both. It then fills the filename box for the current mode and, if a saved
    ''' configuration exists, loads it over the designer defaults.
    ''' </summary>
    Private Sub frmCustomThumbnail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        bProcessingCustomVideoThumbs = True
        doToggleTopMostV3Player(False)
        pnlLeft.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
        lblDescription.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrSelected)
        txtCustomThumbnailFilename.Text = ""
        ' Picks the default folder in order of priority: My Pictures, then LocalAppDataFolder if
        ' My Pictures is empty, then mySaveFolder if it was set. addSlash then ensures a trailing
        ' separator before a file name is appended.
        Dim thumbFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        If thumbFolder.Length = 0 Then thumbFolder = LocalAppDataFolder & "\"
        If mySaveFolder.Trim.Length > 0 Then thumbFolder = mySaveFolder
        thumbFolder = addSlash(thumbFolder)
        If bmultifile Then
            txtVideoName.Text = "[Multiple videos selected]"
            Label1.Text = "Save thumbnails to Folder:"
            cbGo.Text = "Create thumbnails"
            cbSelectVideo.Enabled = False
            txtVideoName.BackColor = Color.LightGray
            txtCustomThumbnailFilename.Text = thumbFolder
        Else
            txtVideoName.Text = currentMovie
            ' Builds a unique default name from the movie's base name plus the current date-time
            ' text. In that text "/" and ":" become "." and spaces become "_", so the stamp is
            ' valid in a file name, for example "clip_[...].jpg".
            Dim vstr As String = Path.GetFileNameWithoutExtension(currentMovie) & "_[" & Replace(Replace(Replace(Now, "/", "."), ":", "."), " ", "_") & "].jpg"
            txtCustomThumbnailFilename.Text = thumbFolder & vstr
            cbSelectVideo.Enabled = True
            Label1.Text = "Save thumbnail as:"
            txtVideoName.BackColor = Color.White
            cbGo.Text = "Create thumbnail"
        End If
        'if init sheet creator first, then do this:
        If getConfigValueByParam("ezfpcustomthumb") = "X" Then
            ' All restores share one Try. A missing key or a failed conversion stops every later
            ' restore, and the remaining controls keep their current values without any message.
            Try
                txtVidThumbCols.Value = getConfigValueByParam("ezfpcthumb_1")
                txtVidThumbRows.Value = getConfigValueByParam("ezfpcthumb_2")
                txtVidThumbHeight.Value = getConfigValueByParam("ezfpcthumb_3")
                txtVidThumbWidth.Value = getConfigValueByParam("ezfpcthumb_4")
                txtVideoThumbBorderWidth.Value = getConfigValueByParam("ezfpcthumb_5")
                cmboVTTimeStamp.Text = getConfigValueByParam("ezfpcthumb_6")
                chkUseThumbLogo.Checked = getConfigValueByParam("ezfpcthumb_7")
                chkVidThumbDisplayFileName.Checked = getConfigValueByParam("ezfpcthumb_8")
                chkVidThumbDisplayFileSize.Checked = getConfigValueByParam("ezfpcthumb_9")
                chkVidThumbDisplayDuration.Checked = getConfigValueByParam("ezfpcthumb_10")
                chkVidThumbDisplayResolution.Checked = getConfigValueByParam("ezfpcthumb_11")
                thumbbackcolor.BackColor = ColorTranslator.FromHtml(getConfigValueByParam("ezfpcthumb_12"))
                thumbforecolor.BackColor = ColorTranslator.FromHtml(getConfigValueByParam("ezfpcthumb_13"))
                chkDisplayThumbHeader.Checked = getConfigValueByParam("ezfpcthumb_16")
                'user thumbnail font style:
                Dim tnmf() As String, fstyle As System.Drawing.FontStyle = New System.Drawing.FontStyle
                ' Fields are name, size, bold, italic and underline. "True" and "False" convert
                ' implicitly to Boolean, and size goes through CSng, so
                ' "Arial:15.75:True:False:False" becomes bold Arial 15.75.
                tnmf = Split(getConfigValueByParam("ezfpcthumb_14"), ":")
                ' Bold is assigned rather than ORed because fstyle starts at Regular (zero) and
                ' bold is tested first. Italic and underline are then ORed on top.
                If tnmf(2) Then fstyle = System.Drawing.FontStyle.Bold
                If tnmf(3) Then fstyle = fstyle Or System.Drawing.FontStyle.Italic
                If tnmf(4) Then fstyle = fstyle Or System.Drawing.FontStyle.Underline
                Dim ft1 As New Font(tnmf(0), CSng(tnmf(1)), fstyle)
                txtThumbFont.Font = ft1
                txtThumbFont.Text = ft1.Name + " " + CStr(ft1.Size) + "pt"
                ToolTip1.SetToolTip(txtThumbFont, txtThumbFont.Font.Name + " " + CStr(txtThumbFont.Font.Size) & "pt")
                'timestamp font style:
                tnmf = Split(getConfigValueByParam("ezfpcthumb_15"), ":")
                ' fstyle is reset before the timestamp font is read, so styles from the thumbnail
                ' font do not carry over.
                fstyle = New System.Drawing.FontStyle
                If tnmf(2) Then fstyle = System.Drawing.FontStyle.Bold
                If tnmf(3) Then fstyle = fstyle Or System.Drawing.FontStyle.Italic
                If tnmf(4) Then fstyle = fstyle Or System.Drawing.FontStyle.Underline
                ft1 = New Font(tnmf(0), CSng(tnmf(1)), fstyle)
                txtTimestampFont.Font = ft1
                txtTimestampFont.Text = ft1.Name + " " + CStr(ft1.Size) + "pt"
                ToolTip1.SetToolTip(txtTimestampFont, txtTimestampFont.Font.Name + " " + CStr(txtTimestampFont.Font.Size) & "pt")
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Checks that a video and an output name or folder are set. It then disables the form under a
    ''' wait cursor and generates either one sheet or a batch. Both branches end at the shared
    ''' cursor and Enabled restore, because the outer Catch handles every exception.
    ''' </summary>
    Private Sub cbGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGo.Click
        Dim tmsg As String
        If txtVideoName.Text = "" Then
            frmEZFPMessageBox.showEZFPMsgBox("Select a video.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Exit Sub
        ElseIf txtCustomThumbnailFilename.Text = "" Then
            frmEZFPMessageBox.showEZFPMsgBox(IIf(bmultifile, "Select a folder", "Enter a thumbnail name"), MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Exit Sub
        End If
        showCursor(1)
        Me.Enabled = False
        Try
            ' Must run before either branch so that vtc reflects the current controls. The
            ' single-file branch reads vtc directly below.
            initCustomVidThumbConfig()
            If bmultifile Then
                'call vidThumbMaker on checked videos in the grid
                frmMain.displayStatus("Initializing Video Thumbnail Generator...", False, -1, False)
                frmMakeVidThumbs.init(False)
                ' Walks g_videoSelectedParams by key index. Only videos whose fullpath & filename
                ' passes doesMovieExist are queued, so missing files are skipped without a
                ' message.
                For i As Integer = 0 To g_videoSelectedParams.Count - 1
                    With g_videoSelectedParams.Item(g_videoSelectedParams.Keys(i))
                        tmsg = .fullpath & .filename
                        If doesMovieExist(tmsg, False) Then frmMakeVidThumbs.addToQueue(.ID, .fullpath & .filename)
                    End With
                Next
                frmMain.displayStatus("", False, -1, False)
                ' totalcnt comes from the grid's selected row count, not from the number of videos
                ' queued in the loop above.
                frmMakeVidThumbs.totalcnt = frmMain.videogrid_getSelectedGridRowsCount()
                frmMakeVidThumbs.updateSingle = False
                frmMakeVidThumbs.suppressMsg = True
                frmMakeVidThumbs.onlyIfNeeded = False
                frmMakeVidThumbs.customThumbnails = True
                ' The "Done" box that follows appears only after this call returns.
                frmMain.initVideoThumbMaker(Me, 0, 0)
                showCursor(0)
                frmEZFPMessageBox.showEZFPMsgBox("Done", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Me, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Else
                ' Adds .jpg again here because LostFocus may not have fired, for example when the
                ' path was typed and Go was then clicked with the keyboard.
                If RightS(LCase(txtCustomThumbnailFilename.Text), 4) <> ".jpg" Then txtCustomThumbnailFilename.Text &= ".jpg"
                'delete base thumb file if present 
                Dim bgw As Integer = 1
                ' Deleting any existing file first means the File.Exists check after generation
                ' reflects only this run.
                KillFiles(txtCustomThumbnailFilename.Text, False)
                'get mov data from db
                Dim sql As String = "SELECT * FROM movies WHERE fullpath = {0} and filename = {1}"
                ' Looks up the video by folder and file name, which splitFileAndPath takes from
                ' the full path (True gives the folder, False the file name). The first matching
                ' row supplies the header fields.
                Dim movies As List(Of movies) = getVideosBySQLHelper(sql, New Object() {splitFileAndPath(txtVideoName.Text, True), splitFileAndPath(txtVideoName.Text, False)})
                Dim fps As String = "", bitrate As String = ""
                Dim filename As String = "", filesize As Long, width As Integer, height As Integer, lengthstring As String = ""
                If movies.Count > 0 Then
                    filename = movies(0).filename
                    filesize = movies(0).filesize
                    width = movies(0).width
                    height = movies(0).height
                    lengthstring = movies(0).lengthstring
                Else
                    ' For a video that is not in the database, the header fields are probed from
                    ' the file itself. A failure part-way leaves the remaining fields at their
                    ' defaults (empty string or zero).
                    Try
                        'not found? Extract just enough info to display the header -
                        filename = splitFileAndPath(txtVideoName.Text, False)
                        filesize = FileLen(txtVideoName.Text)
                        width = getMediaInfo(txtVideoName.Text, MediaInfoNET.StreamKind.Visual, "Width", 0)
                        height = getMediaInfo(txtVideoName.Text, MediaInfoNET.StreamKind.Visual, "Height", 0)
                        lengthstring = getMediaInfo(txtVideoName.Text, MediaInfoNET.StreamKind.Visual, "Duration/String3", 0)
                        ' Cuts the duration at the first ".", so for example "01:02:03.400"
                        ' becomes "01:02:03". A value with no "." is left unchanged.
                        If InStr(1, lengthstring, ".") > 0 Then lengthstring = Mid(lengthstring, 1, InStr(1, lengthstring, ".") - 1)
                    Catch ex As Exception
                    End Try
                End If
                movies = Nothing 'release
                ' Frame rate and bitrate are probed only when a header will be drawn; otherwise
                ' both stay empty.
                If vtc.useheader Then
                    Try 'this overrides db - var left blank when formerly generated from db so we override here:
                        fps = getMediaInfo(txtVideoName.Text, MediaInfoNET.StreamKind.Visual, "FrameRate", 0)
                        If fps.Length > 0 Then fps &= " fps"
                        bitrate = getMediaInfo(txtVideoName.Text, MediaInfoNET.StreamKind.Visual, "BitRate", 0)
                        ' The value is divided by 1000 and grouped with "#,000": for example
                        ' "2500000" becomes "bitrate: 2,500 kbps", and 50000 becomes "bitrate: 050
                        ' kbps". A value of zero or an empty value is left as it is.
                        If bitrate <> "" AndAlso CInt(bitrate) > 0 Then bitrate = "bitrate: " & Format(CInt(CDbl(bitrate) / 1000), "#,000") & " kbps"
                    Catch ex As Exception
                    End Try
                End If
                ' Fills the creator's parameters from the per-video fields above and from the
                ' shared vtc settings. id and idx are zero because this video is not tied to a
                ' grid row.
                Dim vtc_Creator As New VideoThumbnailCreator
                With vtc_Creator._videoThumbnailParameters
                    .id = 0
                    .thumbName = txtCustomThumbnailFilename.Text
                    .thumbPath = splitFileAndPath(txtCustomThumbnailFilename.Text, True)
                    .movieName = txtVideoName.Text
                    .bgw = bgw
                    .idx = 0
                    .highRes = True
                    .killThumbs = True
                    .bypassnavigate = True
                    .onlyIfNeeded = False
                    .bupdateSingle = False
                    .suppressMsg = True
                    .showfilename = vtc.filename
                    .showfilesize = vtc.filesize
                    .showresolution = vtc.resolution
                    .tcols = vtc.tcols
                    .trows = vtc.trows
                    .twidth = vtc.twidth
                    .theight = vtc.theight
                    .showduration = vtc.duration
                    .borderwidth = vtc.borderwidth
                    .timestamp = vtc.timestamp
                    .thumbtolerance = vtc.thumbtolerance
                    .snapshotpause = vtc.snapshotpause
                    .thumbnailfont = vtc.thumbnailfont
                    .timestampfont = vtc.timestampfont
                    .headergradient = vtc.headergradient
                    .headerbackcolor = vtc.headerbackcolor
                    .headerforecolor = vtc.headerforecolor
                    .showlogo = vtc.uselogo
                    .showheader = vtc.useheader
                    .genversion = vtc.genversion
                    .filename = filename
                    .filesize = filesize
                    .width = width
                    .height = height
                    .lengthstring = lengthstring
                    .bitrate = bitrate
                    .fps = fps
                    .mtnpath = vtc.mtnpath
                End With
                ' Success is judged only by whether the output file exists afterwards. Watermarks
                ' are added to that file before "Done" is shown.
                vtc_Creator.doGenerateVideoThumbnail()
                If File.Exists(txtCustomThumbnailFilename.Text) Then
                    doAddWatermarksToThumbnail(txtCustomThumbnailFilename.Text, False, False)
                    frmEZFPMessageBox.showEZFPMsgBox("Done", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Me, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Else
                    frmEZFPMessageBox.showEZFPMsgBox("Unable to create thumbnail!", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Me, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End If
            End If
        Catch ex As Exception
            ' Catches exceptions from either branch, including ones raised by the batch queue or
            ' the creator, and shows one generic message.
            frmEZFPMessageBox.showEZFPMsgBox("Unable to create thumbnails!", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Me, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End Try
        showCursor(0)
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills vtc with fixed preview settings: a 5 by 4 grid sized to the screen showing frmMain, no
    ''' header or file details, and fixed Arial fonts. Timestamp 4 is the value that
    ''' initCustomVidThumbConfig uses for "bottom right". Only the two colour swatches come from
    ''' this form.
    ''' </summary>
    Public Sub initThumbnailSheetPreviewVidThumbConfig() 'simulate (for generating preview thumb)
        vtc.filename = False
        vtc.filesize = False
        vtc.resolution = False
        vtc.tcols = 5
        vtc.trows = 4
        vtc.twidth = Screen.FromControl(frmMain).Bounds.Width
        vtc.theight = Screen.FromControl(frmMain).Bounds.Height
        vtc.duration = False
        vtc.borderwidth = 1
        vtc.thumbtolerance = 40
        vtc.snapshotpause = 500
        vtc.thumbnailfont = "Arial:15.75:False:False:False"
        vtc.timestampfont = "Arial:12:False:False:False"
        vtc.timestamp = 4
        vtc.headergradient = False
        vtc.headerbackcolor = ColorTranslator.ToHtml(Color.FromArgb(thumbbackcolor.BackColor.R, thumbbackcolor.BackColor.G, thumbbackcolor.BackColor.B))
        vtc.headerforecolor = ColorTranslator.ToHtml(Color.FromArgb(thumbforecolor.BackColor.R, thumbforecolor.BackColor.G, thumbforecolor.BackColor.B))
        vtc.uselogo = True
        vtc.useheader = False
        ' Chooses generator 2 when frmSettings' rbThumbnailGenerator2 is checked, and 3 otherwise.
        ' initCustomVidThumbConfig uses the same rule.
        vtc.genversion = IIf(frmSettings.rbThumbnailGenerator2.Checked, 2, 3)
        vtc.mtnpath = ""
        vtc.mtnpath = getMTNPath()
    End Sub

    ''' <summary>
    ''' Copies this form's controls into the shared vtc settings. cbGo_Click calls it before
    ''' generating, and the creator parameters there are read from vtc rather than from the
    ''' controls.
    ''' </summary>
    Public Sub initCustomVidThumbConfig()
        vtc.filename = chkVidThumbDisplayFileName.Checked
        vtc.filesize = chkVidThumbDisplayFileSize.Checked
        vtc.resolution = chkVidThumbDisplayResolution.Checked
        vtc.tcols = Convert.ToInt32(txtVidThumbCols.Value)
        vtc.trows = Convert.ToInt32(txtVidThumbRows.Value)
        vtc.twidth = Convert.ToInt32(txtVidThumbWidth.Value)
        vtc.theight = Convert.ToInt32(txtVidThumbHeight.Value)
        vtc.duration = chkVidThumbDisplayDuration.Checked
        vtc.borderwidth = Convert.ToInt32(txtVideoThumbBorderWidth.Value)
        vtc.thumbtolerance = 40
        vtc.snapshotpause = 500
        With txtThumbFont
            ' Uses the same "name:size:bold:italic:underline" format that FormClosed saves and
            ' Load parses.
            vtc.thumbnailfont = .Font.Name + ":" + CStr(.Font.Size) + ":" + CStr(.Font.Bold) + ":" + CStr(.Font.Italic) + ":" + CStr(.Font.Underline)
        End With
        With txtTimestampFont
            vtc.timestampfont = .Font.Name + ":" + CStr(.Font.Size) + ":" + CStr(.Font.Bold) + ":" + CStr(.Font.Italic) + ":" + CStr(.Font.Underline)
        End With
        ' The match ignores case. Any text other than the four positions, including an empty
        ' combo, gives 0.
        Select Case LCase(cmboVTTimeStamp.Text)
            Case Is = "top left" : vtc.timestamp = 1
            Case Is = "top right" : vtc.timestamp = 2
            Case Is = "bottom left" : vtc.timestamp = 3
            Case Is = "bottom right" : vtc.timestamp = 4
            Case Else : vtc.timestamp = 0
        End Select
        vtc.headergradient = False
        vtc.headerbackcolor = ColorTranslator.ToHtml(Color.FromArgb(thumbbackcolor.BackColor.R, thumbbackcolor.BackColor.G, thumbbackcolor.BackColor.B))
        vtc.headerforecolor = ColorTranslator.ToHtml(Color.FromArgb(thumbforecolor.BackColor.R, thumbforecolor.BackColor.G, thumbforecolor.BackColor.B))
        vtc.uselogo = True
        vtc.useheader = chkDisplayThumbHeader.Checked
        vtc.genversion = IIf(frmSettings.rbThumbnailGenerator2.Checked, 2, 3)
        vtc.mtnpath = ""
        vtc.mtnpath = getMTNPath()
    End Sub

    ''' <summary>
    ''' Applies the same .jpg rule as the save dialog, but only in single-file mode and only when
    ''' the box is not blank.
    ''' </summary>
    Private Sub txtCustomThumbnailFilename_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomThumbnailFilename.LostFocus
        If Not bmultifile AndAlso txtCustomThumbnailFilename.Text.Trim.Length > 0 Then
            If RightS(LCase(txtCustomThumbnailFilename.Text), 4) <> ".jpg" Then
                txtCustomThumbnailFilename.Text &= ".jpg"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies only the style of the chosen font onto a fixed Arial 9pt display box. For example, a
    ''' bold Impact 24pt choice shows the text "Impact 24pt" in bold Arial 9.
    ''' </summary>
    Private Sub txtThumbFont_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtThumbFont.TextChanged
        Dim fstyle As System.Drawing.FontStyle = New System.Drawing.FontStyle
        If txtThumbFont.Font.Bold Then fstyle = System.Drawing.FontStyle.Bold
        If txtThumbFont.Font.Italic Then fstyle = fstyle Or System.Drawing.FontStyle.Italic
        If txtThumbFont.Font.Underline Then fstyle = fstyle Or System.Drawing.FontStyle.Underline
        txtThumbFontDisplay.Font = New Font("Arial", 9, fstyle)
        txtThumbFontDisplay.Text = txtThumbFont.Text
    End Sub

    ''' <summary>
    ''' Same as the thumbnail display. It runs only when txtTimestampFont's text changes, which
    ''' happens in cbSelectTimestampFont_Click and in Load.
    ''' </summary>
    Private Sub txtTimestampFont_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimestampFont.TextChanged
        Dim fstyle As System.Drawing.FontStyle = New System.Drawing.FontStyle
        If txtTimestampFont.Font.Bold Then fstyle = System.Drawing.FontStyle.Bold
        If txtTimestampFont.Font.Italic Then fstyle = fstyle Or System.Drawing.FontStyle.Italic
        If txtTimestampFont.Font.Underline Then fstyle = fstyle Or System.Drawing.FontStyle.Underline
        txtTimestampFontDisplay.Font = New Font("Arial", 9, fstyle)
        txtTimestampFontDisplay.Text = txtTimestampFont.Text
    End Sub

    Private Sub cbPreviewVideoThumbnail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPreviewVideoThumbnail.Click
        doGenVideoPreviewThumbnail(2, False, "")
    End Sub

    ''' <summary>
    ''' The swatch's BackColor is the stored value itself. initCustomVidThumbConfig and FormClosed
    ''' read it with alpha dropped. Both swatches share ColorDialog1, so the dialog opens on
    ''' whichever colour was last picked.
    ''' </summary>
    Private Sub thumbbackcolor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles thumbbackcolor.Click
        With ColorDialog1
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                thumbbackcolor.BackColor = .Color
            End If
        End With
    End Sub

    Private Sub thumbforecolor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles thumbforecolor.Click
        With ColorDialog1
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                thumbforecolor.BackColor = .Color
            End If
        End With
    End Sub

    ''' <summary>
    ''' Builds the filter from the settings list by removing spaces and dots; for example "avi;
    ''' .mp4;mkv" becomes "Videos|*.avi;*.mp4;*.mkv".
    ''' </summary>
    Private Sub cbSelectVideo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSelectVideo.Click
        Dim sc() As String
        With OpenFileDialog1
            .FileName = ""
            .Filter = "Videos|*." & frmSettings.txtVideoFileTypes.Text.Replace(" ", "").Replace(".", "").Replace(";", ";*.")
            .FilterIndex = 1
            .Title = "Select Video"
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The same list, lowercased, becomes ".avi;.mp4;.mkv" and is split on ";". A
                ' chosen file is accepted only if its lowercase extension is in that list;
                ' otherwise the video box is left unchanged without a message.
                sc = Split("." & frmSettings.txtVideoFileTypes.Text.Replace(" ", "").Replace(".", "").Replace(";", ";.").ToLower(Globalization.CultureInfo.InvariantCulture), ";")
                Dim ssf As String = System.IO.Path.GetExtension(.FileName).ToLower(Globalization.CultureInfo.InvariantCulture)
                If sc.Contains(ssf) Then txtVideoName.Text = .FileName
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fires when the form is shown and again when it is hidden, and passes the form to
    ''' doFadeOutForm both times.
    ''' </summary>
    Private Sub frmCustomThumbnail_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        doFadeOutForm(Me, True)
    End Sub
End Class
