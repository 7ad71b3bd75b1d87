Imports System.ComponentModel
Imports System.Data.EntityClient
Imports System.Data.SqlServerCe
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO

Partial Module module2

#Region "Thumbnail folders and state"

    ''' <summary>
    ''' LocalAppDataFolder\cache\, holding the video thumbnail files ezfp_video_thumbnails*.sdf.
    ''' </summary>
    Public ezfpCacheRoot As String = ""
    ''' <summary>
    ''' The cache folder of the database in use, LocalAppDataFolder\cache\&lt;database file name&gt;
    ''' (no trailing slash): vcache, bcache, the .bin caches.
    ''' </summary>
    Public ezfpCacheFolder As String = ""
    ''' <summary>
    ''' Picture, category, folder and tag thumbnails of every database (with trailing slash); category
    ''' thumbnails carry ezfpDBID in their name.
    ''' </summary>
    Public ezfpImageThumbFolder As String = ""
    ''' <summary>
    ''' ezfpImageThumbFolder as a file URI ending in "/", for the pages.
    ''' </summary>
    Public ezfpImageThumbURIFolder As String = ""
    ''' <summary>
    ''' The hover preview gifs of the database in use (with trailing slash).
    ''' </summary>
    Public ezfpVideoPreviewFolder As String = ""
    Public LocalAppScenesFolder As String = ""
    ''' <summary>
    ''' ffmpeg: the plugin copy (plugins\ffmpeg\ffmpeg.exe) or, without it, the system's; "" when
    ''' there is none, which turns the hover previews off.
    ''' </summary>
    Public EZFPThumbnailPreviewPath As String = ""

    Public EZFP_THUMBNAIL_PLACEHOLDER_LOCAL As String = ""
    Public EZFP_THUMBNAIL_PLACEHOLDER_SMALL_LOCAL As String = ""
    Public EZFP_THUMBNAIL_NONE_LOCAL As String = ""
    Public EZFP_THUMBNAIL_MP3_LOCAL As String = ""

    ''' <summary>
    ''' The video thumbnail cache (ezfp_video_thumbnails*.sdf in ezfpCacheRoot), made by
    ''' doInitThumbnailCache once the database is connected.
    ''' </summary>
    Public g_VideoThumbnailTools As VideoThumbnailTools
    Public vtc As New vidThumbConfig
    ''' <summary>
    ''' frmMakeVidThumbs' queue, parallel to its lstThumbQueue.
    ''' </summary>
    Public MTQ() As MovieThumbQueue
    ''' <summary>
    ''' Set while a refresh queues the thumbnails of the videos it imports.
    ''' </summary>
    Public bMakeThumbs As Boolean = False
    ''' <summary>
    ''' Thumbnails made in the background when a page shows a video without one, instead of through
    ''' frmMakeVidThumbs at import.
    ''' </summary>
    Public g_OnDemandVideoThumbnails As Boolean = False
    Public bProcessingCustomVideoThumbs As Boolean = False
    ''' <summary>
    ''' On-demand video thumbnails to make, by video ID.
    ''' </summary>
    Public ezfpVideoThumbnailObj As New Dictionary(Of Integer, movieThumbObject)
    ''' <summary>
    ''' Video thumbnails to scale into the page cache, by video ID.
    ''' </summary>
    Public g_videoThumbnailDict As New Dictionary(Of String, videoThumbnailObject)
    ''' <summary>
    ''' Picture thumbnails to make (thumbWorker) and to remake in high quality (thumbWorkerHQ), by
    ''' position in tblPictures.
    ''' </summary>
    Public thumbWorker As New Dictionary(Of Integer, pictureThumbnailWork)
    Public thumbWorkerHQ As New Dictionary(Of Integer, pictureThumbnailWork)
    ''' <summary>
    ''' Height of the picture thumbnails: 180 at 100% thumbnail size.
    ''' </summary>
    Public ezfpImagesThumbnailSize As Integer = 180
    ''' <summary>
    ''' The hover preview of the video page (setting "videomouseoverpreview"), a
    ''' VideoThumbnailPreviewOptions value.
    ''' </summary>
    Public videoThumbnailPreview As Integer = VideoThumbnailPreviewOptions.Off
    ''' <summary>
    ''' Videos whose hover preview gif is made in the background, by ID.
    ''' </summary>
    Public g_videoThumbPreviewDict As New Dictionary(Of String, videoThumbPreviewData)
    Public backgroundMediaWorkerObject As backgroundMediaWorker

    Public Enum VideoThumbnailPreviewOptions
        Off = 0
        Slideshow = 1
        Video = 2
    End Enum

    Public Enum videothumbnailpreview_options
        preview = VideoThumbnailPreviewOptions.Video
    End Enum

    ''' <summary>
    ''' Commands of the locked thumbnail work lists (frmMain doThumbnailWorkerCommand).
    ''' </summary>
    Public Enum thumbWorkerCmd
        listall = 0
        add = 1
        update = 2
        remove = 3
    End Enum

    Public Enum ezfpRemakeRequestCMD
        ezfpMakeSelectedThumbnails = 0
        ezfpMakeAllThumbnails = 1
    End Enum

    ''' <summary>
    ''' The typ of doVideoPlaylistClipInfo: a video by ID, a clip by its index in g_ezfpVideoObject.
    ''' </summary>
    Public Enum videoThumbNailType
        playlistVideo = 1
        playlistClip = 2
    End Enum

    ''' <summary>
    ''' A video of the hover preview (the hovered one, and the queue of gifs made in the
    ''' background).
    ''' </summary>
    Public Class videoThumbPreviewData
        Public id As Integer
        Public idx As Integer
        Public newid As Integer
        Public newidx As Integer
        Public videoname As String = ""
        Public duration As Integer
        Public width As Integer
        Public height As Integer
        Public videowidth As Integer
        Public videoheight As Integer
        Public enablecnt As Integer
        Public isPlaying As Boolean
        Public completed As Boolean
        Public ezfp_hoverpreview_page_view As Integer
        Public ezfphoverpreview As Integer
        Public ezfphoverpreviewvideoduration As Integer
        Public ezfphoverthumbnails As Integer
        Public ezfphoverpreviewgifhq As Boolean
        Public ezfphoverspeed As Integer
        Public ezfphovertimestamp As Boolean
    End Class

    ''' <summary>
    ''' Sets the cache folders from LocalAppDataFolder and the database in use, creates them, finds
    ''' ffmpeg and opens the video thumbnail cache. Runs once the database is connected.
    ''' </summary>
    Public Sub doInitThumbnailCache()
        ezfpCacheRoot = LocalAppDataFolder & "\cache\"
        ezfpCacheFolder = ezfpCacheRoot & Path.GetFileName(ezfpDBName)
        ezfpImageThumbFolder = ezfpCacheRoot & "tmb\"
        ezfpImageThumbURIFolder = New Uri(getNativePath(ezfpImageThumbFolder)).AbsoluteUri
        ezfpVideoPreviewFolder = ezfpCacheFolder & "\vpreview\"
        For Each folder As String In {ezfpCacheRoot, ezfpCacheFolder, ezfpCacheFolder & "\vcache", ezfpCacheFolder & "\bcache", ezfpImageThumbFolder, ezfpVideoPreviewFolder, LocalAppScenesFolder}
            Try
                If folder.Length > 0 AndAlso Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
            Catch ex As Exception
            End Try
        Next

        EZFPThumbnailPreviewPath = LocalAppDataFolder & "\plugins\ffmpeg\ffmpeg.exe"
        If Not File.Exists(EZFPThumbnailPreviewPath) Then
            EZFPThumbnailPreviewPath = If(File.Exists("/usr/bin/ffmpeg"), "/usr/bin/ffmpeg", "")
        End If

        If IsNothing(g_VideoThumbnailTools) Then g_VideoThumbnailTools = New VideoThumbnailTools
    End Sub

    ''' <summary>
    ''' The path as the file system writes it, for arguments of other programs and for GDI+: on
    ''' Linux the backslashes become slashes.
    ''' </summary>
    Public Function getNativePath(ByVal p As String) As String
        If IsNothing(p) Then Return ""
        If Path.DirectorySeparatorChar = "\"c Then Return p
        Return p.Replace("\"c, Path.DirectorySeparatorChar)
    End Function

#End Region

#Region "Images"

    ''' <summary>
    ''' Loads an image through a stream so the file stays free and the path needs no GDI+ mapping;
    ''' the image keeps its own copy of the bytes, so animated gifs still play. Nothing when the file
    ''' cannot be read.
    ''' </summary>
    Public Function getIMGFromStream(ByVal filename As String) As Image
        Try
            Dim ms As New MemoryStream
            Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                fs.CopyTo(ms)
            End Using
            ms.Position = 0
            Return Image.FromStream(ms)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Puts the picture in the file into img (a PictureBox's Image); img is left as it was when the
    ''' file cannot be read.
    ''' </summary>
    Public Sub picboximagefromstream(ByVal filename As String, ByRef img As Image)
        Dim newImg As Image = getIMGFromStream(filename)
        If Not IsNothing(newImg) Then img = newImg
    End Sub

    Public Function GetEncoder(ByVal format As ImageFormat) As ImageCodecInfo
        For Each codec As ImageCodecInfo In ImageCodecInfo.GetImageEncoders()
            If codec.FormatID = format.Guid Then Return codec
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Saves img as a JPEG of the given quality through a stream, replacing the file.
    ''' </summary>
    Public Sub saveJpegToFile(ByVal img As Image, ByVal filename As String, Optional ByVal quality As Long = 100)
        Using encParams As New EncoderParameters(1)
            encParams.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, quality)
            Using fs As New FileStream(filename, FileMode.Create, FileAccess.Write)
                img.Save(fs, GetEncoder(ImageFormat.Jpeg), encParams)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The bytes of an image file, as stored in the img columns; Nothing when it cannot be read.
    ''' </summary>
    Public Function convertImageToByteArray(ByVal filename As String) As Byte()
        Try
            Return File.ReadAllBytes(filename)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function areImagesTheSame(ByVal file1 As String, ByVal file2 As String) As Boolean
        Try
            If Not File.Exists(file1) OrElse Not File.Exists(file2) Then Return False
            If New FileInfo(file1).Length <> New FileInfo(file2).Length Then Return False
            Return File.ReadAllBytes(file1).SequenceEqual(File.ReadAllBytes(file2))
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function isPortrait(ByVal width As Integer, ByVal height As Integer) As Boolean
        Return height > width
    End Function

    ''' <summary>
    ''' Portrait when the picture is taller than wide; False when a side is unknown (0).
    ''' </summary>
    Public Function isPortraitImageByRatio(ByVal width As Integer, ByVal height As Integer) As Boolean
        If width <= 0 OrElse height <= 0 Then Return False
        Return (width / height) < 1
    End Function

    ''' <summary>
    ''' Width of a video frame of the given height: the frame width for landscape videos, and the
    ''' video's own proportion (an even number) for portrait ones.
    ''' </summary>
    Public Function getPortraitThumbWidth(ByVal videowidth As Integer, ByVal videoheight As Integer, ByVal thumbheight As Integer, ByVal thumbwidth As Integer) As Integer
        If videowidth <= 0 OrElse videoheight <= 0 OrElse Not isPortrait(videowidth, videoheight) Then Return thumbwidth
        Dim w As Integer = CInt(thumbheight * videowidth / videoheight)
        If w Mod 2 = 1 Then w += 1
        Return Math.Max(2, w)
    End Function

    ''' <summary>
    ''' The quality badge (in the graphics folder) of a video of this height.
    ''' </summary>
    Public Function getHDIcon(ByVal height As Integer) As String
        Select Case height
            Case Is >= 4320 : Return "ezfp-8hd.png"
            Case Is >= 2160 : Return "ezfp-uhd.png"
            Case Is >= 1080 : Return "ezfp-fhd.png"
            Case Else : Return "ezfp-hd.png"
        End Select
    End Function

    ''' <summary>
    ''' The icon of a program or file as a bitmap; Nothing when there is none.
    ''' </summary>
    Public Function GetShellIconAsImage(ByVal filename As String) As Image
        Try
            If Not File.Exists(filename) Then Return Nothing
            Using ico As Icon = Icon.ExtractAssociatedIcon(getNativePath(filename))
                Return ico.ToBitmap()
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Redraws bmp at width x height in high quality; bmp is replaced by the new bitmap.
    ''' </summary>
    Public Sub resizeBitmapByRef(ByRef bmp As Bitmap, width As Integer, height As Integer)
        Using nB As New Bitmap(width, height)
            Using g As Graphics = Graphics.FromImage(nB)
                g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

                g.DrawImage(bmp, New Rectangle(0, 0, width, height), 0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel)

                ' The clone is what survives, because nB is disposed when the Using block ends.
                bmp = DirectCast(nB.Clone(), Bitmap)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Writes a resized copy of sourceFile (or of sourceImage when one is given) to destFile as a
    ''' JPEG. The size is, in order of precedence: specifiedWidth x specifiedHeight (the picture
    ''' fitted and centred, or stretched with allowDistortion); targetSize for the longer side (the
    ''' shorter side with shorterSide); the largest size within maxWidth x maxHeight (0 = no limit);
    ''' scale times the picture; otherwise a picture thumbnail ezfpImagesThumbnailSize high, never
    ''' enlarged. doNotEnlarge keeps pictures that are smaller. imgWidth/imgHeight receive the
    ''' picture's size when they come in as 0. padSize adds a white margin, addBorder a thin frame,
    ''' bestJpegQuality saves at quality 100 (else 90), addSizeToName appends "_ezhq_WxH" to the
    ''' name, copyIfSmaller copies the file unchanged when it needs no scaling. Without highQuality
    ''' the drawing is fast and isLQThumb tells whether a large picture got only that quick
    ''' thumbnail. Returns True when the file was written.
    ''' </summary>
    Public Function ResizeImage(ByVal sourceFile As String, ByVal destFile As String,
                                ByVal scale As Double, ByVal doNotEnlarge As Boolean,
                                ByRef imgWidth As Integer, ByRef imgHeight As Integer,
                                ByVal padSize As Integer, ByVal shorterSide As Boolean,
                                ByVal specifiedWidth As Integer, ByVal specifiedHeight As Integer,
                                ByVal allowDistortion As Boolean, ByRef sourceImage As Bitmap,
                                ByVal maxWidth As Integer, ByVal maxHeight As Integer,
                                ByVal bestJpegQuality As Boolean, ByVal addBorder As Boolean,
                                ByVal highQuality As Boolean, ByRef isLQThumb As Boolean,
                                ByVal targetSize As Integer, ByVal addSizeToName As Boolean,
                                ByVal copyIfSmaller As Boolean) As Boolean
        Dim src As Image = Nothing
        Dim ownSource As Boolean = IsNothing(sourceImage)
        Try
            src = If(ownSource, getIMGFromStream(sourceFile), sourceImage)
            If IsNothing(src) Then Return False
            Dim w0 As Integer = src.Width
            Dim h0 As Integer = src.Height
            If imgWidth <= 0 OrElse imgHeight <= 0 Then
                imgWidth = w0
                imgHeight = h0
            End If

            Dim canvasW, canvasH As Integer
            Dim drawRect As Rectangle
            If specifiedWidth > 0 AndAlso specifiedHeight > 0 Then
                canvasW = specifiedWidth
                canvasH = specifiedHeight
                If allowDistortion Then
                    drawRect = New Rectangle(0, 0, canvasW, canvasH)
                Else
                    Dim fit As Double = Math.Min(canvasW / w0, canvasH / h0)
                    If doNotEnlarge AndAlso fit > 1 Then fit = 1
                    Dim fw As Integer = Math.Max(1, CInt(w0 * fit))
                    Dim fh As Integer = Math.Max(1, CInt(h0 * fit))
                    drawRect = New Rectangle((canvasW - fw) \ 2, (canvasH - fh) \ 2, fw, fh)
                End If
            Else
                Dim f As Double
                If targetSize > 0 Then
                    f = targetSize / If(shorterSide, Math.Min(w0, h0), Math.Max(w0, h0))
                ElseIf maxWidth > 0 OrElse maxHeight > 0 Then
                    f = Math.Min(If(maxWidth > 0, maxWidth / w0, Double.MaxValue), If(maxHeight > 0, maxHeight / h0, Double.MaxValue))
                ElseIf scale > 0 Then
                    f = scale
                Else
                    f = Math.Min(1, ezfpImagesThumbnailSize / h0)
                End If
                If doNotEnlarge AndAlso f > 1 Then f = 1
                If copyIfSmaller AndAlso f >= 1 AndAlso padSize <= 0 AndAlso ownSource AndAlso Not addSizeToName Then
                    File.Copy(sourceFile, destFile, True)
                    isLQThumb = False
                    Return True
                End If
                Dim tw As Integer = Math.Max(1, CInt(w0 * f))
                Dim th As Integer = Math.Max(1, CInt(h0 * f))
                canvasW = tw + 2 * Math.Max(0, padSize)
                canvasH = th + 2 * Math.Max(0, padSize)
                drawRect = New Rectangle(Math.Max(0, padSize), Math.Max(0, padSize), tw, th)
            End If

            If addSizeToName Then
                Dim ext As String = Path.GetExtension(destFile)
                destFile = destFile.Substring(0, destFile.Length - ext.Length) & "_ezhq_" & canvasW & "x" & canvasH & ext
            End If
            Dim destFolder As String = Path.GetDirectoryName(destFile)
            If destFolder.Length > 0 AndAlso Not Directory.Exists(destFolder) Then Directory.CreateDirectory(destFolder)

            Using bmp As New Bitmap(canvasW, canvasH, PixelFormat.Format24bppRgb)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    If highQuality Then
                        g.CompositingQuality = CompositingQuality.HighQuality
                        g.SmoothingMode = SmoothingMode.HighQuality
                        g.PixelOffsetMode = PixelOffsetMode.HighQuality
                        g.InterpolationMode = InterpolationMode.HighQualityBicubic
                    Else
                        g.CompositingQuality = CompositingQuality.HighSpeed
                        g.SmoothingMode = SmoothingMode.HighSpeed
                        g.InterpolationMode = InterpolationMode.Bilinear
                    End If
                    g.DrawImage(src, drawRect, 0, 0, w0, h0, GraphicsUnit.Pixel)
                    If addBorder Then
                        Using p As New Pen(Color.FromArgb(96, Color.Black), 1)
                            g.DrawRectangle(p, drawRect.X, drawRect.Y, drawRect.Width - 1, drawRect.Height - 1)
                        End Using
                    End If
                End Using
                ' Closed before writing, in case the picture is rewritten in place.
                If ownSource Then
                    src.Dispose()
                    src = Nothing
                End If
                saveJpegToFile(bmp, destFile, If(bestJpegQuality, 100L, 90L))
            End Using

            If highQuality Then
                isLQThumb = False
            Else
                isLQThumb = (w0 >= My.Settings.ImageThumbnailMaxSize OrElse h0 >= My.Settings.ImageThumbnailMaxSize)
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            If ownSource AndAlso Not IsNothing(src) Then src.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Fits the picture in the file into a black width x height frame, centred, and saves it back.
    ''' </summary>
    Public Sub resizeThumbnailToFit(ByVal filename As String, ByVal width As Integer, ByVal height As Integer)
        Try
            Using src As Image = getIMGFromStream(filename)
                If IsNothing(src) OrElse width <= 0 OrElse height <= 0 Then Exit Sub
                Using bmp As New Bitmap(width, height, PixelFormat.Format24bppRgb)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.Clear(Color.Black)
                        g.InterpolationMode = InterpolationMode.HighQualityBicubic
                        Dim f As Double = Math.Min(width / src.Width, height / src.Height)
                        Dim fw As Integer = CInt(src.Width * f)
                        Dim fh As Integer = CInt(src.Height * f)
                        g.DrawImage(src, New Rectangle((width - fw) \ 2, (height - fh) \ 2, fw, fh))
                    End Using
                    saveJpegToFile(bmp, filename)
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The themed placeholders shown while video thumbnails are made: the page ones
    ''' (EZFP_THUMBNAIL_PLACEHOLDER and _SMALL under graphics) and the local jpg, at the video
    ''' thumbnail size in shades of the page colours. The "no thumbnail" and mp3 pictures are put
    ''' in place when missing.
    ''' </summary>
    Public Sub doCreateEZFPThumbPlaceHolderImage()
        Try
            Dim w As Integer = Math.Max(32, CInt(frmSettings.txtVidThumbWidth.Value))
            Dim h As Integer = Math.Max(18, CInt(frmSettings.txtVidThumbHeight.Value))
            Dim back As Color = calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 20, True)
            Dim fore As Color = ColorTranslator.FromHtml("#" & g_programColors.cPageFontColor)
            Dim graphicsFolder As String = LocalAppDataFolder & "\graphics\"
            If Not Directory.Exists(graphicsFolder) Then Directory.CreateDirectory(graphicsFolder)

            Using bmp As New Bitmap(w, h, PixelFormat.Format24bppRgb)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.SmoothingMode = SmoothingMode.HighQuality
                    g.Clear(back)
                    ' A faint film frame with a play triangle in the middle.
                    Using p As New Pen(Color.FromArgb(90, fore), Math.Max(1, h \ 60))
                        g.DrawRectangle(p, w \ 8, h \ 6, w - w \ 4, h - h \ 3)
                    End Using
                    Dim s As Integer = h \ 5
                    Using b As New SolidBrush(Color.FromArgb(90, fore))
                        g.FillPolygon(b, {New Point(w \ 2 - s \ 2, h \ 2 - s \ 2), New Point(w \ 2 - s \ 2, h \ 2 + s \ 2), New Point(w \ 2 + s \ 2, h \ 2)})
                    End Using
                End Using
                saveJpegToFile(bmp, EZFP_THUMBNAIL_PLACEHOLDER_LOCAL)
                Using fs As New FileStream(graphicsFolder & Path.GetFileName(EZFP_THUMBNAIL_PLACEHOLDER), FileMode.Create, FileAccess.Write)
                    bmp.Save(fs, ImageFormat.Png)
                End Using
                Dim smallW As Integer = Math.Max(1, CInt(w * 48 / h))
                Using small As New Bitmap(bmp, smallW, 48)
                    saveJpegToFile(small, EZFP_THUMBNAIL_PLACEHOLDER_SMALL_LOCAL)
                    Using fs As New FileStream(graphicsFolder & Path.GetFileName(EZFP_THUMBNAIL_PLACEHOLDER_SMALL), FileMode.Create, FileAccess.Write)
                        small.Save(fs, ImageFormat.Png)
                    End Using
                End Using
            End Using

            If Not File.Exists(EZFP_THUMBNAIL_NONE_LOCAL) Then saveJpegToFile(My.Resources.nothumbnail, EZFP_THUMBNAIL_NONE_LOCAL)
            If Not File.Exists(EZFP_THUMBNAIL_MP3_LOCAL) Then
                Using fs As New FileStream(EZFP_THUMBNAIL_MP3_LOCAL, FileMode.Create, FileAccess.Write)
                    My.Resources.mp3.Save(fs, ImageFormat.Png)
                End Using
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Picture thumbnails"

    ''' <summary>
    ''' File name (in ezfpImageThumbFolder) of a picture's thumbnail; the database id keeps the
    ''' pictures of different databases apart.
    ''' </summary>
    Public Function getImageThumbnailByID(ByVal ID As Integer) As String
        Return "thumb_" & stripInvalidFileChars(ezfpDBID, True, False) & "_" & CStr(ID) & ".jpg"
    End Function

    ''' <summary>
    ''' Halves the thumbnail name until folder and name fit in 260 characters.
    ''' </summary>
    Public Sub validateImageThumbFilenameLength(ByRef thumb As String)
        Do While Len(ezfpImageThumbFolder & thumb) > 260 AndAlso thumb.Length > 8
            thumb = Mid(thumb, 1, Len(thumb) / 2) & ".jpg"
        Loop
    End Sub

    ''' <summary>
    ''' Deletes a picture's thumbnail, for example of a picture deleted or one whose thumbnail was
    ''' not finished.
    ''' </summary>
    Public Sub deleteImageCacheThumbnail(ByVal imgID As Integer)
        Dim thumb As String = getImageThumbnailByID(imgID)
        validateImageThumbFilenameLength(thumb)
        KillFiles(ezfpImageThumbFolder & thumb, False)
    End Sub

    ''' <summary>
    ''' Deletes the cached thumbnails matching the pattern (a file name with wildcards).
    ''' </summary>
    Public Sub deleteImageCacheByFileName(ByVal pattern As String)
        KillFiles(ezfpImageThumbFolder & pattern, False)
    End Sub

    Public Sub doClearImageThumbnailCache()
        frmMain.doStopImageBackgroundProcess()
        KillFiles(ezfpImageThumbFolder & "thumb_*.jpg", False)
    End Sub

    ''' <summary>
    ''' Stops the background thumbnail work (pictures, and the video page's) before thumbnail files
    ''' or picture rows change.
    ''' </summary>
    Public Sub stopBackgroundThumbnailProcess(ByVal bypassVideos As Boolean, ByVal bypassImages As Boolean)
        If Not bypassImages Then frmMain.doStopImageBackgroundProcess()
        If Not bypassVideos Then frmMain.doStopVideoPageBackgroundProcess()
    End Sub

    ''' <summary>
    ''' File name (in folder) of the folder's own thumbnail: the first of the names in
    ''' defaultFolderThumb (";"-separated, wildcards allowed) found there; "" when none is.
    ''' </summary>
    Public Function getDefaultFolderThumbnail(ByVal folder As String, ByVal defaultFolderThumb As String) As String
        Try
            If IsNothing(defaultFolderThumb) OrElse defaultFolderThumb.Trim.Length = 0 OrElse Not Directory.Exists(folder) Then Return ""
            For Each n As String In Split(defaultFolderThumb, ";")
                n = n.Trim
                If n.Length = 0 Then Continue For
                If n.Contains("*") OrElse n.Contains("?") Then
                    Dim found() As String = Directory.GetFiles(folder, n, SearchOption.TopDirectoryOnly)
                    If found.Length > 0 Then Return Path.GetFileName(found(0))
                ElseIf File.Exists(addSlash(folder) & n) Then
                    Return n
                End If
            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function

#End Region

#Region "Video thumbnails"

    Private l_mtnPath As String = ""

    ''' <summary>
    ''' The Movie Thumbnailer (mtn) in use: the path set by doSetMTNTHPath, else the stored one
    ''' ("mtnpath" unless "useprogrammtnpath" is set), else the plugin copy.
    ''' </summary>
    Public Function getMTNPath() As String
        If l_mtnPath.Trim.Length = 0 Then
            Dim configured As String = getConfigValueByParam("mtnpath")
            If getConfigValueByParam("useprogrammtnpath") = "" AndAlso configured.Trim.Length > 0 Then
                l_mtnPath = configured.Trim
            Else
                l_mtnPath = LocalAppDataFolder & "\plugins\mtn\mtn.exe"
            End If
        End If
        Return l_mtnPath
    End Function

    Public Sub doSetMTNTHPath(ByVal mtnpath As String)
        l_mtnPath = If(IsNothing(mtnpath), "", mtnpath.Trim)
        vtc.mtnpath = getMTNPath()
    End Sub

    ''' <summary>
    ''' Fills vtc from the thumbnail settings; rows and cols above 0 replace the settings' grid.
    ''' </summary>
    Public Sub initVidThumbConfig(ByVal rows As Integer, ByVal cols As Integer)
        With frmSettings
            vtc.tcols = If(cols > 0, cols, Convert.ToInt32(.txtVidThumbCols.Value))
            vtc.trows = If(rows > 0, rows, Convert.ToInt32(.txtVidThumbRows.Value))
            vtc.twidth = Convert.ToInt32(.txtVidThumbWidth.Value)
            vtc.theight = Convert.ToInt32(.txtVidThumbHeight.Value)
            vtc.borderwidth = Convert.ToInt32(.txtVideoThumbBorderWidth.Value)
            vtc.thumbtolerance = 40
            vtc.snapshotpause = 500
            With .txtThumbFont1.Font
                vtc.thumbnailfont = .Name & ":" & CStr(.Size) & ":" & CStr(.Bold) & ":" & CStr(.Italic) & ":" & CStr(.Underline)
            End With
            With .txtTimestampFont1.Font
                vtc.timestampfont = .Name & ":" & CStr(.Size) & ":" & CStr(.Bold) & ":" & CStr(.Italic) & ":" & CStr(.Underline)
            End With
            Select Case LCase(.cmboVTTimeStamp.Text)
                Case "top left" : vtc.timestamp = 1
                Case "top right" : vtc.timestamp = 2
                Case "bottom left" : vtc.timestamp = 3
                Case "bottom right" : vtc.timestamp = 4
                Case Else : vtc.timestamp = 0
            End Select
            vtc.headergradient = False
            vtc.headerbackcolor = ColorTranslator.ToHtml(Color.FromArgb(.thumbbackcolor.BackColor.R, .thumbbackcolor.BackColor.G, .thumbbackcolor.BackColor.B))
            vtc.headerforecolor = ColorTranslator.ToHtml(Color.FromArgb(.thumbforecolor.BackColor.R, .thumbforecolor.BackColor.G, .thumbforecolor.BackColor.B))
            vtc.uselogo = .chkUseThumbLogo.Checked
            vtc.useheader = .chkDisplayThumbHeader.Checked
            ' The header always lists name, size, resolution and duration.
            vtc.filename = vtc.useheader
            vtc.filesize = vtc.useheader
            vtc.resolution = vtc.useheader
            vtc.duration = vtc.useheader
            vtc.genversion = If(.rbThumbnailGenerator2.Checked, 2, 3)
        End With
        vtc.mtnpath = getMTNPath()
    End Sub

    ''' <summary>
    ''' Size and top-left corner of grid cell thumbNumber (1 = top left, row by row) of a
    ''' cols x rows sheet filling rect; with a header the grid starts below it.
    ''' </summary>
    Public Sub getVideoThumbnailConfig(ByVal cols As Integer, ByVal rows As Integer, ByVal thumbNumber As Integer, ByVal rect As RectangleF,
                                       ByRef imgW As Integer, ByRef imgH As Integer, ByRef imgX As Integer, ByRef imgY As Integer, ByVal headerPresent As Boolean)
        If cols <= 0 OrElse rows <= 0 Then Exit Sub
        imgW = CInt(Math.Floor(rect.Width / cols))
        imgH = CInt(Math.Floor(rect.Height / rows))
        ' The same header height the sheet reserves: 64 per 512 pixels of width.
        Dim top As Integer = If(headerPresent, 64 * CInt(rect.Width / 512), 0)
        imgX = CInt(rect.X) + ((thumbNumber - 1) Mod cols) * imgW
        imgY = CInt(rect.Y) + top + ((thumbNumber - 1) \ cols) * imgH
    End Sub

    Private l_vidThumbMaker As frmMakeVidThumbs

    ''' <summary>
    ''' Makes the thumbnail sheets of frmMakeVidThumbs' queue with up to NumThumbnailGenerators
    ''' workers, showing progress, until the queue is done or cancelled. rows and cols above 0
    ''' replace the settings' grid; custom thumbnails keep the vtc set by frmCustomThumbnail and go
    ''' to its folder.
    ''' </summary>
    Public Sub processMovieThumbQueue(ByVal rows As Integer, ByVal cols As Integer)
        Dim frm As frmMakeVidThumbs = frmMakeVidThumbs
        l_vidThumbMaker = frm
        If Not frm.customThumbnails Then initVidThumbConfig(rows, cols)
        If IsNothing(MTQ) Then Exit Sub

        Dim workers() As BackgroundWorker = {frm.bwMakeVideoThumbnails1, frm.bwMakeVideoThumbnails2, frm.bwMakeVideoThumbnails3}
        Dim numWorkers As Integer = Math.Max(1, Math.Min(3, frm.NumThumbnailGenerators))
        Dim customFolder As String = ""
        If frm.customThumbnails Then customFolder = getNativePath(addSlash(frmCustomThumbnail.txtCustomThumbnailFilename.Text.Trim))
        Dim startTime As DateTime = Now
        frm.cntTimer = Now

        Dim i As Integer = 0
        Do While i < Math.Min(frm.lstThumbQueue.Items.Count, MTQ.Length) AndAlso Not frm.bStopThumbs
            Dim freeWorker As BackgroundWorker = Nothing
            For w As Integer = 0 To numWorkers - 1
                If Not workers(w).IsBusy Then
                    freeWorker = workers(w)
                    Exit For
                End If
            Next
            If IsNothing(freeWorker) Then
                frm.totalElaspedTime = Now.Subtract(startTime).TotalSeconds
                frm.updateStats(True)
                DoEvents(False)
                Sleep(50)
                Continue Do
            End If

            Dim mto As New movieThumbObject
            mto.ID = MTQ(i).ID
            mto.idx = i
            ' The name stays as stored: it is the video's key in the thumbnail cache.
            mto.movieName = MTQ(i).url
            If frm.customThumbnails Then
                mto.thumbPath = customFolder
                mto.thumbName = Path.GetFileNameWithoutExtension(getNativePath(mto.movieName)) & ".jpg"
            Else
                Dim thumb As String = getNativePath(g_VideoThumbnailTools.getVideoThumbnailNameById(MTQ(i).url, CStr(MTQ(i).ID), False, False, False, True))
                mto.thumbPath = Path.GetDirectoryName(thumb) & Path.DirectorySeparatorChar
                mto.thumbName = Path.GetFileName(thumb)
            End If
            mto.highRes = True
            mto.onlyifNeeded = frm.onlyIfNeeded
            mto.updateSingle = frm.updateSingle
            mto.suppressMsg = frm.suppressMsg
            mto.useMPC = False
            mto.processed = False
            MTQ(i).status = 1

            frm.lstThumbQueue.Items(i) = "Processing: " & MTQ(i).url
            execJSScript(frm.WebBrowser1, "$(""#" & i & "_img"").css(""visibility"",""visible""); $(""#" & i & "_lbl"").css(""font-weight"",""bold"");", False)
            frm.updateStatus()
            freeWorker.RunWorkerAsync(mto)
            i += 1
        Loop

        ' The last sheets finish; their completion handlers run while messages are pumped here.
        Do While workers.Any(Function(b) b.IsBusy)
            frm.totalElaspedTime = Now.Subtract(startTime).TotalSeconds
            frm.updateStats(True)
            DoEvents(False)
            Sleep(50)
        Loop
        frm.totVidThumbsMade += frm.completedcnt
        frmMain.doUpdateMyTaskbarProgress(False, 0, 0, "")
        l_vidThumbMaker = Nothing
    End Sub

    ''' <summary>
    ''' Makes the thumbnail sheet of one video as thumbPath &amp; thumbName with the settings in vtc,
    ''' reporting progress to frmMakeVidThumbs' worker bgw (row idx) while it runs one. Unless
    ''' onlyIfNeeded keeps an existing thumbnail, a video's old thumbnail is dropped from the cache
    ''' first (custom sheets only write the file). Returns True when the sheet exists afterwards.
    ''' </summary>
    Public Function doMakeVideoThumbnails(ByVal ID As Integer, ByVal thumbName As String, ByVal thumbPath As String,
                                          ByVal movieName As String, ByVal bgw As Integer, ByVal idx As Integer,
                                          ByVal highRes As Boolean, ByVal killThumbs As Boolean, ByVal bypassnavigate As Boolean,
                                          ByVal onlyIfNeeded As Boolean, ByVal updateSingle As Boolean, ByVal suppressMsg As Boolean,
                                          ByVal useMPC As Boolean, ByVal customThumbnails As Boolean) As Boolean
        Dim worker As BackgroundWorker = Nothing
        Try
            If Not IsNothing(l_vidThumbMaker) Then
                Select Case bgw
                    Case 1 : worker = l_vidThumbMaker.bwMakeVideoThumbnails1
                    Case 2 : worker = l_vidThumbMaker.bwMakeVideoThumbnails2
                    Case 3 : worker = l_vidThumbMaker.bwMakeVideoThumbnails3
                End Select
                If Not IsNothing(worker) AndAlso Not worker.IsBusy Then worker = Nothing
            End If

            Dim outFile As String = thumbPath & thumbName
            If Not customThumbnails Then
                If onlyIfNeeded Then
                    ' The cache can bring the sheet back from the database.
                    Dim existing As String = g_VideoThumbnailTools.getVideoThumbnail(movieName, CStr(ID), True, outFile)
                    If existing.Length > 0 AndAlso File.Exists(existing) Then Return True
                Else
                    g_VideoThumbnailTools.deleteThumbnail(movieName, CStr(ID))
                End If
            End If

            Dim cells As Integer = Math.Max(1, vtc.tcols * vtc.trows)
            If Not IsNothing(worker) Then worker.ReportProgress(idx)
            Dim bResult As Boolean = createVideoThumbnailSheet(ID, movieName, thumbPath, thumbName, bgw, idx, highRes, killThumbs, bypassnavigate, onlyIfNeeded, updateSingle, suppressMsg)
            If bResult AndAlso Not IsNothing(worker) Then
                For c As Integer = 2 To cells
                    worker.ReportProgress(idx)
                Next
            End If
            Return bResult AndAlso File.Exists(outFile)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs VideoThumbnailCreator for one video with vtc and the video's details (from the
    ''' database, else read from the file).
    ''' </summary>
    Private Function createVideoThumbnailSheet(ByVal ID As Integer, ByVal movieName As String, ByVal thumbPath As String, ByVal thumbName As String,
                                               ByVal bgw As Integer, ByVal idx As Integer, ByVal highRes As Boolean, ByVal killThumbs As Boolean,
                                               ByVal bypassnavigate As Boolean, ByVal onlyIfNeeded As Boolean, ByVal updateSingle As Boolean,
                                               ByVal suppressMsg As Boolean) As Boolean
        If Not File.Exists(movieName) Then Return False
        Dim fps As String = "", bitrate As String = ""
        Dim filename As String = Path.GetFileName(movieName), lengthstring As String = ""
        Dim filesize As Double = New FileInfo(movieName).Length
        Dim width As Integer = 0, height As Integer = 0

        ' A connection of its own: this runs on the thumbnail workers, beside the page's context.
        If ID > 0 Then
            Try
                Using cn As New SqlCeConnection(CType(db.Connection, EntityConnection).StoreConnection.ConnectionString)
                    Using cmd As New SqlCeCommand("SELECT width, height, lengthstring FROM movies WHERE ID = @id", cn)
                        cmd.Parameters.Add("@id", SqlDbType.Int).Value = ID
                        cn.Open()
                        Using rdr As SqlCeResultSet = cmd.ExecuteResultSet(ResultSetOptions.Scrollable)
                            If rdr.Read Then
                                If Not IsDBNull(rdr("width")) Then width = rdr("width")
                                If Not IsDBNull(rdr("height")) Then height = rdr("height")
                                If Not IsDBNull(rdr("lengthstring")) Then lengthstring = rdr("lengthstring")
                            End If
                        End Using
                    End Using
                End Using
            Catch ex As Exception
            End Try
        End If
        Try
            If width <= 0 OrElse height <= 0 Then
                width = getMediaInfo(movieName, MediaInfoNET.StreamKind.Visual, "Width", 0)
                height = getMediaInfo(movieName, MediaInfoNET.StreamKind.Visual, "Height", 0)
            End If
            If IsNothing(lengthstring) OrElse lengthstring.Trim.Length = 0 Then
                lengthstring = getMediaInfo(movieName, MediaInfoNET.StreamKind.Visual, "Duration/String3", 0)
                If InStr(1, lengthstring, ".") > 0 Then lengthstring = Mid(lengthstring, 1, InStr(1, lengthstring, ".") - 1)
            End If
            If vtc.useheader Then
                fps = getMediaInfo(movieName, MediaInfoNET.StreamKind.Visual, "FrameRate", 0)
                If fps.Length > 0 Then fps &= " fps"
                bitrate = getMediaInfo(movieName, MediaInfoNET.StreamKind.Visual, "BitRate", 0)
                If bitrate <> "" AndAlso CInt(bitrate) > 0 Then bitrate = "bitrate: " & Format(CInt(CDbl(bitrate) / 1000), "#,000") & " kbps"
            End If
        Catch ex As Exception
        End Try

        Dim creator As New VideoThumbnailCreator
        With creator._videoThumbnailParameters
            .id = ID
            .thumbName = thumbName
            .thumbPath = thumbPath
            .movieName = getNativePath(movieName)
            .bgw = bgw
            .idx = idx
            .highRes = highRes
            .killThumbs = killThumbs
            .bypassnavigate = bypassnavigate
            .onlyIfNeeded = onlyIfNeeded
            .bupdateSingle = updateSingle
            .suppressMsg = suppressMsg
            .showfilename = vtc.filename
            .showfilesize = vtc.filesize
            .showresolution = vtc.resolution
            .showduration = vtc.duration
            .tcols = vtc.tcols
            .trows = vtc.trows
            .twidth = vtc.twidth
            .theight = vtc.theight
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
            .lengthstring = If(IsNothing(lengthstring), "", lengthstring)
            .bitrate = If(IsNothing(bitrate), "", bitrate)
            .fps = If(IsNothing(fps), "", fps)
            .mtnpath = If(vtc.mtnpath.Trim.Length > 0, vtc.mtnpath, getMTNPath())
        End With
        Return CBool(creator.doGenerateVideoThumbnail())
    End Function

    ''' <summary>
    ''' Makes a sample sheet with the current thumbnail settings (source 1) or the sheet preview of
    ''' frmCustomThumbnail (source 2) as temp\video_thumb_preview.jpg, from videoFile or a video of
    ''' the library, and shows it unless silent. Returns the video used.
    ''' </summary>
    Public Function doGenVideoPreviewThumbnail(ByVal source As Integer, ByVal silent As Boolean, ByVal videoFile As String) As String
        Dim video As String = If(IsNothing(videoFile), "", videoFile)
        Dim previewFile As String = LocalAppDataTempFolder & "\video_thumb_preview.jpg"
        Try
            If source = 2 AndAlso Not File.Exists(video) Then video = frmCustomThumbnail.txtVideoName.Text
            If Not File.Exists(video) AndAlso Not IsNothing(g_videoSelectedParams) AndAlso g_videoSelectedParams.Count > 0 Then
                video = g_videoSelectedParams.Values(0).fullpath & g_videoSelectedParams.Values(0).filename
            End If
            If Not File.Exists(video) Then video = If(IsNothing(currentMovie), "", currentMovie)
            If Not File.Exists(video) Then
                Dim movies As List(Of movies) = getVideosBySQLHelper("SELECT TOP (25) * FROM movies ORDER BY ID DESC", New Object() {})
                If Not IsNothing(movies) Then
                    For Each m As movies In movies
                        If File.Exists(m.fullpath & m.filename) AndAlso Not isMP3File(m.filename) Then
                            video = m.fullpath & m.filename
                            Exit For
                        End If
                    Next
                End If
            End If
            If Not File.Exists(video) Then
                If Not silent Then frmEZFPMessageBox.showEZFPMsgBox("No video found to preview.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Return ""
            End If

            If source = 2 Then
                frmCustomThumbnail.initThumbnailSheetPreviewVidThumbConfig()
            Else
                initVidThumbConfig(0, 0)
            End If
            KillFiles(previewFile, False)
            If Not silent Then showCursor(1)
            Dim native As String = getNativePath(previewFile)
            createVideoThumbnailSheet(0, video, Path.GetDirectoryName(native) & Path.DirectorySeparatorChar, Path.GetFileName(native), 1, 0, True, True, True, False, False, True)
            If Not silent Then
                showCursor(0)
                If File.Exists(previewFile) Then
                    Process.Start(native)
                Else
                    frmEZFPMessageBox.showEZFPMsgBox("Unable to create thumbnail!", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End If
            End If
        Catch ex As Exception
            If Not silent Then showCursor(0)
        End Try
        Return video
    End Function

    ''' <summary>
    ''' Lays the EazyFlixPix logo over a thumbnail sheet when vtc.uselogo (or forceLogo) is set: in
    ''' the header band at the top right when the sheet has one, else in the bottom right corner.
    ''' </summary>
    Public Sub doAddWatermarksToThumbnail(ByVal thumbFile As String, ByVal hasHeader As Boolean, ByVal forceLogo As Boolean)
        If Not (vtc.uselogo OrElse forceLogo) Then Exit Sub
        Try
            Using src As Image = getIMGFromStream(thumbFile)
                If IsNothing(src) Then Exit Sub
                Using bmp As New Bitmap(src.Width, src.Height, PixelFormat.Format24bppRgb)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.DrawImage(src, 0, 0, src.Width, src.Height)
                        g.InterpolationMode = InterpolationMode.HighQualityBicubic
                        Dim logo As Bitmap = My.Resources.eazyflixpix_logo
                        Dim band As Integer = If(hasHeader, Math.Max(16, 64 * CInt(src.Width / 512)), Math.Max(16, src.Height \ 10))
                        Dim lh As Integer = CInt(band * 0.6)
                        Dim lw As Integer = CInt(logo.Width * lh / logo.Height)
                        Dim margin As Integer = (band - lh) \ 2
                        Dim r As New Rectangle(src.Width - lw - margin - 5, If(hasHeader, margin + 5, src.Height - lh - margin), lw, lh)
                        Using attr As New ImageAttributes
                            Dim cm As New ColorMatrix
                            cm.Matrix33 = If(hasHeader, 0.9F, 0.6F)
                            attr.SetColorMatrix(cm)
                            g.DrawImage(logo, r, 0, 0, logo.Width, logo.Height, GraphicsUnit.Pixel, attr)
                        End Using
                    End Using
                    src.Dispose()
                    saveJpegToFile(bmp, thumbFile)
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Takes the frame at secs of the video as a jpg, at the video's proportion within
    ''' maxWidth x maxHeight (not enlarged).
    ''' </summary>
    Public Sub createThumbnailFromVideoByPosition(ByVal videoFile As String, ByVal outFile As String, ByVal secs As Integer,
                                                  ByVal maxWidth As Integer, ByVal maxHeight As Integer, ByVal vwidth As Integer, ByVal vheight As Integer)
        Try
            If EZFPThumbnailPreviewPath.Trim.Length = 0 OrElse Not File.Exists(videoFile) Then Exit Sub
            Dim size As String = ""
            If vwidth > 0 AndAlso vheight > 0 Then
                Dim f As Double = Math.Min(1, Math.Min(maxWidth / vwidth, maxHeight / vheight))
                size = " -s " & (CInt(vwidth * f) \ 2) * 2 & "x" & (CInt(vheight * f) \ 2) * 2
            End If
            KillFiles(outFile, False)
            Using p As New Process
                With p.StartInfo
                    .FileName = EZFPThumbnailPreviewPath
                    .WindowStyle = ProcessWindowStyle.Hidden
                    .CreateNoWindow = True
                    .UseShellExecute = False
                    .Arguments = "-loglevel quiet -y -ss " & convertSecondsToDuration(secs, True, False) & " -i """ & getNativePath(videoFile) & """" & size & " -f image2 -vframes 1 """ & getNativePath(outFile) & """"
                End With
                p.Start()
                If Not p.WaitForExit(60000) Then p.Kill()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Public Function isMP3File(ByVal filename As String) As Boolean
        If IsNothing(filename) Then Return False
        Return LCase(Path.GetExtension(filename)) = ".mp3"
    End Function

    ''' <summary>
    ''' An mp3 without a thumbnail of its own shows the mp3 picture.
    ''' </summary>
    Public Sub doGetMP3Thumbnail(ByRef thumbnail As String)
        If IsNothing(thumbnail) OrElse thumbnail.Trim.Length = 0 OrElse thumbnail.Equals(EZFP_THUMBNAIL_NONE) OrElse thumbnail.Equals(EZFP_THUMBNAIL_PLACEHOLDER) OrElse Not File.Exists(thumbnail) Then
            thumbnail = EZFP_THUMBNAIL_MP3_LOCAL
        End If
    End Sub

    ''' <summary>
    ''' Size of the mp3 picture fitted into the video thumbnail size; tile gives the 80% size of the
    ''' playlist tiles.
    ''' </summary>
    Public Sub doGetMP3ThumbnailDimensions(ByVal thumbnail As String, ByRef width As Integer, ByRef height As Integer, ByVal tile As Boolean)
        Dim boxW As Integer = Convert.ToInt32(frmSettings.txtVidThumbWidth.Value)
        Dim boxH As Integer = Convert.ToInt32(frmSettings.txtVidThumbHeight.Value)
        width = boxW
        height = boxH
        Using img As Image = getIMGFromStream(thumbnail)
            If Not IsNothing(img) AndAlso img.Width > 0 AndAlso img.Height > 0 Then
                Dim f As Double = Math.Min(boxW / img.Width, boxH / img.Height)
                width = CInt(img.Width * f)
                height = CInt(img.Height * f)
            End If
        End Using
        If tile Then
            width = CInt(width * 0.8)
            height = CInt(height * 0.8)
        End If
    End Sub

    ''' <summary>
    ''' Looks for mp3 files in the folder in the background (bgwMP3Check offers to import them),
    ''' unless mp3 is already a video type or the check has been done; stopCheck ends it.
    ''' </summary>
    Public Sub checkFolderForMP3s(ByVal folder As String, ByVal stopCheck As Boolean)
        Try
            If stopCheck Then
                If frmMain.bgwMP3Check.IsBusy Then frmMain.bgwMP3Check.CancelAsync()
                Exit Sub
            End If
            If getConfigValueByParam("mp3configcheck") = "X" Then Exit Sub
            If Split(LCase(frmSettings.txtVideoFileTypes.Text.Replace(" ", "").Replace(".", "")), ";").Contains("mp3") Then Exit Sub
            If IsNothing(folder) OrElse folder.Trim.Length = 0 OrElse Not Directory.Exists(folder) Then Exit Sub
            If Not frmMain.bgwMP3Check.IsBusy Then frmMain.bgwMP3Check.RunWorkerAsync(folder)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A thumbnail of the user's beside the video, named by the "existing thumbnail" setting
    ''' ([videoname] stands for the video's name) with any image extension; "" when there is none.
    ''' </summary>
    Public Function getExistingVideoThumbnailName(ByVal videoname As String) As String
        Try
            Dim pattern As String = g_videoDisplayObject.txtExistingThumb
            If IsNothing(pattern) OrElse pattern.Trim.Length = 0 OrElse IsNothing(videoname) Then Return ""
            Dim folder As String = addSlash(Path.GetDirectoryName(videoname))
            Dim name As String = Replace(pattern.Trim, "[videoname]", Path.GetFileNameWithoutExtension(videoname), 1, -1, CompareMethod.Text)
            For Each ext As String In Split(EZFP_IMAGE_FILE_TYPES.Replace("*", ""), ";")
                If ext.Trim.Length = 0 Then Continue For
                If File.Exists(folder & name & ext.Trim) Then Return folder & name & ext.Trim
            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' True when the video's thumbnail is a custom one: a thumbnail beside the video, or one marked
    ''' custom in the cache. With checkSkipSetting only when custom thumbnails are to be skipped (the
    ''' setting). customThumbnail receives the file (thumbnail when given).
    ''' </summary>
    Public Function doesVideoHaveCustomThumbnail(ByVal videoname As String, ByVal ID As Integer, ByVal checkSkipSetting As Boolean,
                                                 Optional ByVal thumbnail As String = "", Optional ByRef customThumbnail As String = "",
                                                 Optional ByVal ignoreExisting As Boolean = False) As Boolean
        Try
            If checkSkipSetting AndAlso Not frmSettings.chkDontMakeThumbnailsForCustom.Checked Then Return False
            Dim existing As String = If(ignoreExisting, "", getExistingVideoThumbnailName(videoname))
            If existing.Length > 0 Then
                customThumbnail = existing
                Return True
            End If
            If g_VideoThumbnailTools.isCustomThumbnail(videoname) Then
                customThumbnail = If(Not IsNothing(thumbnail) AndAlso thumbnail.Length > 0, thumbnail, g_VideoThumbnailTools.getVideoThumbnail(videoname, CStr(ID), True, ""))
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Page size of a custom thumbnail of width x height: the video thumbnail height, keeping the
    ''' custom picture's proportion.
    ''' </summary>
    Public Sub doCalculateCustomVideoThumbnailDimension(ByVal thumbnail As String, ByRef width As Integer, ByRef height As Integer)
        Dim thumbH As Integer = Convert.ToInt32(frmSettings.txtVidThumbHeight.Value)
        If width <= 0 OrElse height <= 0 Then
            width = Convert.ToInt32(frmSettings.txtVidThumbWidth.Value)
            height = thumbH
            Exit Sub
        End If
        width = CInt(width * thumbH / height)
        height = thumbH
    End Sub

    ''' <summary>
    ''' Makes a picture the video's custom thumbnail: it replaces the cached thumbnail, is stored as
    ''' custom and is shown on the page.
    ''' </summary>
    Public Sub doUpdateVideoThumbnailWithLocalImage(ByVal videoname As String, ByVal imageFile As String, ByVal ID As Integer, ByVal exportToVideoFolder As Boolean)
        Try
            Using img As Image = getIMGFromStream(imageFile)
                If IsNothing(img) Then Exit Sub
                g_VideoThumbnailTools.deleteThumbnail(videoname, CStr(ID))
                Dim thumb As String = g_VideoThumbnailTools.getVideoThumbnailNameById(videoname, CStr(ID), False, False, False, True)
                saveJpegToFile(img, thumb)
                g_VideoThumbnailTools.addNewThumbnail(videoname, CStr(ID), thumb, True, exportToVideoFolder)
                Dim w As Integer = img.Width, h As Integer = img.Height
                doCalculateCustomVideoThumbnailDimension(thumb, w, h)
                frmMain.doUpdateMovieThumbnailOnPage(thumb, ID, w, h, True, False)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The thumbnail of a video from the cache: thumbnail file, else rebuilt from the cache
    ''' database; "" when there is none (with bypassBlankCheck, else the placeholder).
    ''' </summary>
    Public Function OLDCODE_getVideoThumbname(ByVal videoname As String, ByVal ID As String, ByVal checkIfExists As Boolean, ByVal renameExisting As Boolean, ByVal bypassBlankCheck As Boolean) As String
        Dim thumb As String = g_VideoThumbnailTools.getVideoThumbnailNameById(videoname, ID, checkIfExists, False, renameExisting, bypassBlankCheck)
        If Not File.Exists(thumb) Then thumb = g_VideoThumbnailTools.getVideoThumbnail(videoname, ID, bypassBlankCheck, "")
        Return thumb
    End Function

    ''' <summary>
    ''' Deletes the scaled copies of the video thumbnails the pages show (vcache).
    ''' </summary>
    Public Sub doClearVCache()
        KillFiles(ezfpCacheFolder & "\vcache\*.jpg", False)
    End Sub

    ''' <summary>
    ''' Deletes the page copies and the full-size thumbnail files; the thumbnails stay in the cache
    ''' database and are written again when needed.
    ''' </summary>
    Public Sub doClearVideoThumbnailCache()
        frmMain.doStopVideoPageBackgroundProcess()
        doClearVCache()
        KillFiles(LocalAppDataTempFolder & "\videothumbnail_*.jpg", False)
    End Sub

#End Region

#Region "Hover previews"

    Public Function isVideoThumbnailPreview() As Boolean
        Return videoThumbnailPreview <> VideoThumbnailPreviewOptions.Off
    End Function

    ''' <summary>
    ''' The hover preview gif of a video. An existing one (made at the current preview height) is
    ''' returned with previewExists True; otherwise the name to make, whose "_WxH" the maker
    ''' replaces with the frame size, and previewExists False.
    ''' </summary>
    Public Function getVideoThumbnailPreviewFilename(ByVal videoname As String, ByRef previewExists As Boolean) As String
        Dim baseName As String = ensureFileNameLength(ezfpVideoPreviewFolder & "vpreview_" & stripCharacters(videoname))
        previewExists = False
        Try
            If Directory.Exists(ezfpVideoPreviewFolder) Then
                Dim found() As String = Directory.GetFiles(ezfpVideoPreviewFolder, Path.GetFileName(baseName) & "_*x" & g_ezfpVideoSceneheight & ".gif")
                If found.Length > 0 Then
                    previewExists = True
                    Return ezfpVideoPreviewFolder & Path.GetFileName(found(0))
                End If
            End If
        Catch ex As Exception
        End Try
        Return baseName & "_WxH.gif"
    End Function

    ''' <summary>
    ''' Deletes the temporary hover frames; all also the gif palettes.
    ''' </summary>
    Public Sub dokillEZFPThumbPreviewThumbnails(Optional ByVal all As Boolean = False)
        KillFiles(LocalAppDataTempFolder & "\vidthumbanimate_*.jpg", False)
        If all Then
            KillFiles(LocalAppDataTempFolder & "\palette_*.png", False)
            KillFiles(LocalAppDataTempFolder & "\tmppalette.png", False)
        End If
    End Sub

#End Region

End Module
