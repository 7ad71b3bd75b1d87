' Builds a contact-sheet JPEG for a video: a grid of frames taken at evenly spaced times,
' optionally topped by a header showing file name, size, resolution and duration.
' doGenerateVideoThumbnail picks one of two routes, and both read settings from the shared
' _videoThumbnailParameters structure and from vtc. One route hands the whole job to the external
' program at mtnpath and rescales its output. The other runs the program at
' EZFPThumbnailPreviewPath once per tile and draws the grid itself with GDI+. Both routes place
' thumbName under thumbPath, skip work when a thumbnail exists and is not to be replaced, and
' delete the old file before saving.
Option Explicit On
Option Strict Off


Imports System.Drawing.Imaging
Imports System.Text
Imports System.IO
Public Class VideoThumbnailCreator
    ''' <summary>
    ''' Holds the job for one video: layout and style settings, plus metadata about the source file.
    ''' thumbName is both an input and an output, because each generator rewrites it to thumbPath
    ''' followed by its file part. width and height are the source resolution and decide portrait
    ''' handling.
    ''' </summary>
    Public Structure videoThumbnailParameters
        Public showfilename As Boolean
        Public showfilesize As Boolean
        Public tcols As Integer
        Public trows As Integer
        Public twidth As Integer
        Public theight As Integer
        Public showresolution As Boolean
        Public showduration As Boolean
        ''' <summary>
        ''' Decides whether a timestamp is drawn on each tile. Zero means none; 1 to 4 place it
        ''' top-left, top-right, bottom-left or bottom-right in the GDI+ route.
        ''' </summary>
        Public timestamp As Integer
        Public borderwidth As Integer
        Public thumbtolerance As Integer
        Public snapshotpause As Integer
        Public thumbnailfont As String
        Public timestampfont As String
        Public headerbackcolor As String
        Public headerforecolor As String
        Public headergradient As Boolean
        Public showlogo As Boolean
        Public showheader As Boolean
        Public genversion As Integer
        Public filename As String
        ''' <summary>
        ''' Shown in the header both through convertNumbertoData and as the raw number followed by
        ''' "bytes".
        ''' </summary>
        Public filesize As Double
        Public width As Integer
        Public height As Integer
        Public lengthstring As String
        Public fps As String
        Public bitrate As String
        Public mtnpath As String
        Public id As Long
        Public thumbName As String
        Public thumbPath As String
        Public movieName As String
        Public bgw As Integer
        Public idx As Integer
        Public highRes As Boolean
        Public killThumbs As Boolean
        Public bypassnavigate As Boolean
        Public onlyIfNeeded As Boolean
        Public bupdateSingle As Boolean
        Public suppressMsg As Boolean
    End Structure
    ''' <summary>
    ''' Must be filled in before doGenerateVideoThumbnail is called; the generators read it and also
    ''' overwrite thumbName in place.
    ''' </summary>
    Public _videoThumbnailParameters As videoThumbnailParameters

    ''' <summary>
    ''' Portrait sources always take the GDI+ route. genversion 2 also goes straight there. Any
    ''' other genversion tries the external-program route first and falls back to the GDI+ route
    ''' when it returns False. The return type is not declared, so under Option Strict Off the
    ''' caller receives the Boolean as an Object.
    ''' </summary>
    Public Function doGenerateVideoThumbnail()
        If isPortrait(_videoThumbnailParameters.width, _videoThumbnailParameters.height) Then
            Return createVideoThumbnailV1()
        End If
        Select Case _videoThumbnailParameters.genversion
            Case 2 : Return createVideoThumbnailV1()
            Case Else
                Dim bResult = createVideoThumbnailV2()
                If bResult = False Then
                    Return createVideoThumbnailV1()
                End If
                Return bResult
        End Select
    End Function
    ''' <summary>
    ''' Returns True when a thumbnail already exists and is not to be replaced, or when the external
    ''' program produced its intermediate image. It returns False on any exception or when that
    ''' image is absent, which makes the caller fall back to the GDI+ route.
    ''' </summary>
    Private Function createVideoThumbnailV2() As Boolean
        Dim bThumb As Boolean
        Try
            _videoThumbnailParameters.thumbName = _videoThumbnailParameters.thumbPath & splitFileAndPath(_videoThumbnailParameters.thumbName, False)
            With _videoThumbnailParameters
                ' onlyIfNeeded keeps any existing thumbnail. With onlyIfNeeded off, an existing
                ' file is still kept unless killThumbs is True, so regeneration over an existing
                ' file needs killThumbs True and onlyIfNeeded False.
                If .onlyIfNeeded = True AndAlso Dir(.thumbName) <> "" Then
                    Return True
                End If
                If .killThumbs = False AndAlso Dir(.thumbName) <> "" Then
                    Return True
                End If
                'now generate the screen-shot
                Dim VideoProcessingObj As New System.Diagnostics.ProcessStartInfo
                Dim strCommandLine As String = ""
                ' The external program writes its result next to thumbName, named after the movie
                ' with this suffix replacing the extension, and the code further down rebuilds
                ' that same path to find it.
                Dim mtnFile As String = "_mtn.jpg"
                strCommandLine += "-c " & vtc.tcols
                strCommandLine += " -r " & vtc.trows
                strCommandLine += " -s " & 10
                strCommandLine += " -w " & vtc.twidth
                strCommandLine += " -L 4:"
                ' Maps the 0–4 timestamp setting onto the value appended after "-L 4:". For
                ' example, 1 appends "4", 3 appends "1", and 0 or anything unlisted appends "2".
                Select Case vtc.timestamp
                    Case 1 : strCommandLine += "4"
                    Case 2 : strCommandLine += "3"
                    Case 3 : strCommandLine += "1"
                    Case Else : strCommandLine += "2"
                End Select
                If vtc.useheader = False Then
                    strCommandLine += " -i"
                End If
                ' Zero means no timestamp, so the "-t" switch is added only in that case.
                If vtc.timestamp = 0 Then
                    strCommandLine += " -t"
                End If
                strCommandLine += " -j 100"
                strCommandLine += " -h 50"
                strCommandLine += " -b 1"
                strCommandLine += " -D 0"
                strCommandLine += " -P"
                strCommandLine += " -o " & mtnFile
                strCommandLine += " -g " & vtc.borderwidth
                strCommandLine += " -k " & Replace(vtc.headerbackcolor, "#", "")
                ' Both font settings are colon-separated strings. Element 0 is the font name,
                ' resolved to a font file by getFontFile, and element 1 is the size, converted
                ' with CSng. A string with fewer than two parts throws here, and the method then
                ' returns False.
                Dim thumbAttrib() As String = Split(vtc.thumbnailfont, ":")
                Dim timestampAttrib() As String = Split(vtc.timestampfont, ":")
                strCommandLine += " -f " & getFontFile(thumbAttrib(0))
                strCommandLine += " -F " & Replace(vtc.headerforecolor, "#", "") & ":" & CSng(thumbAttrib(1))
                strCommandLine += ":" & getFontFile(timestampAttrib(0)) & ":ffffff:000000:" & CSng(timestampAttrib(1))
                ' The output directory is thumbPath with one trailing backslash removed, wrapped
                ' in quotes. "C:\thumbs\" becomes "C:\thumbs", which keeps the backslash from
                ' escaping the closing quote.
                strCommandLine &= " -O " & """" & IIf(Right(_videoThumbnailParameters.thumbPath, 1) = "\", Mid(_videoThumbnailParameters.thumbPath, 1, _videoThumbnailParameters.thumbPath.Length - 1), _videoThumbnailParameters.thumbPath) & """"c
                strCommandLine += " """ & _videoThumbnailParameters.movieName & """"
                VideoProcessingObj.FileName = _videoThumbnailParameters.mtnpath
                VideoProcessingObj.WindowStyle = ProcessWindowStyle.Hidden
                VideoProcessingObj.Arguments = strCommandLine
                Using VideoProcessingProc As System.Diagnostics.Process = System.Diagnostics.Process.Start(VideoProcessingObj)
                    ' Waits at most two minutes (2 × 60 × 1000 ms) and kills the process if it is
                    ' still running, so a stalled run cannot block the caller forever.
                    VideoProcessingProc.WaitForExit(2 * 60 * 1000)
                    If Not VideoProcessingProc.HasExited Then
                        VideoProcessingProc.Kill()
                    End If
                End Using

                ' Resets the shared timer and then retries deleting the old thumbnail until Dir no
                ' longer finds it. The loop gives up only when a delete fails after more than 3
                ' seconds, for example while another process holds the file open.
                _elapsedTimerInit()
                Do Until Dir(_videoThumbnailParameters.thumbName) = ""
                    Try
                        Kill(_videoThumbnailParameters.thumbName)
                    Catch ex As Exception
                        If _elapsedTime() > 3 Then
                            Exit Do
                        End If
                    End Try
                Loop
                KillFiles(_videoThumbnailParameters.thumbName, False)
                Dim mtnFullPath = splitFileAndPath(_videoThumbnailParameters.thumbName, True) & splitFileAndPath(_videoThumbnailParameters.movieName, False)
                ' Cuts off everything from the last dot and appends the suffix. For example, a
                ' movie named clip.mp4 with thumbName in C:\thumbs gives C:\thumbs\clip_mtn.jpg. A
                ' name with no dot makes InStrRev return 0, and the resulting Mid length of -1
                ' throws, which returns False.
                mtnFullPath = Mid(mtnFullPath, 1, InStrRev(mtnFullPath, ".") - 1) & mtnFile
                If File.Exists(mtnFullPath) Then
                    bThumb = True
                    Using imgMTN As Bitmap = getIMGFromStream(mtnFullPath)
                        ' Rescales the program's image, whatever its size, into a fresh twidth ×
                        ' theight canvas with bicubic interpolation, so the saved file always has
                        ' the configured dimensions.
                        Using img As Bitmap = New Bitmap(vtc.twidth, vtc.theight)
                            Using g As Graphics = Graphics.FromImage(img)
                                g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                                g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                                g.DrawImage(imgMTN, New Rectangle(0, 0, vtc.twidth, vtc.theight), 0, 0, imgMTN.Width, imgMTN.Height, GraphicsUnit.Pixel)

                                Dim jgpEncoder As ImageCodecInfo = GetEncoder(ImageFormat.Jpeg)
                                Dim myEncoderParameters As New EncoderParameters(1)
                                Dim myEncoderParameter As New EncoderParameter(Imaging.Encoder.Quality, 100)
                                myEncoderParameters.Param(0) = myEncoderParameter
                                saveJpegToFile(img, .thumbName)
                            End Using
                        End Using
                    End Using
                    ' The intermediate image is removed only after a successful save; an exception
                    ' above leaves it on disk and returns False.
                    File.Delete(mtnFullPath)
                Else
                    bThumb = False
                End If

            End With
        Catch ex As Exception
            bThumb = False
        End Try
        Return bThumb
    End Function
    ''' <summary>
    ''' Builds the grid directly. It renders a background and an optional header onto one canvas,
    ''' then extracts one frame per tile with an external process and draws each frame into its cell
    ''' with a border, an optional drop shadow and a timestamp. It returns False when the movie file
    ''' is missing, when no frame could be extracted, or on any exception.
    ''' </summary>
    Private Function createVideoThumbnailV1() As Boolean

        Dim _thumbNumber As Integer
        Dim backcolorobj As Color
        Dim imgX As Integer, imgY As Integer, imgW As Integer, imgH As Integer
        Dim bDurationPresent As Boolean = False
        Dim sbDuration As StringBuilder = New StringBuilder
        Dim intJPGWidth As Integer = vtc.twidth
        Dim intJPGHeight As Integer = vtc.theight
        Dim sourceRectangle As New Rectangle
        Dim destinationRectangle As New Rectangle
        Dim bThumb As Boolean


        ' The tile shadow colour is derived from the header background colour through
        ' calcHighlightBorder.
        backcolorobj = calcHighlightBorder(vtc.headerbackcolor, Nothing, 40, True)
        calcHighlightBorder(vtc.headerbackcolor, Nothing, 70, True)
        Dim strFormat As New StringFormat()
        Dim bPortraitMode As Boolean = isPortrait(_videoThumbnailParameters.width, _videoThumbnailParameters.height)
        ' A missing source file fails immediately, before thumbName is rewritten or any existing
        ' thumbnail is checked.
        If Dir(_videoThumbnailParameters.movieName) = "" Then
            Return False
        Else
            bThumb = True
        End If

        _videoThumbnailParameters.thumbName = _videoThumbnailParameters.thumbPath & splitFileAndPath(_videoThumbnailParameters.thumbName, False)
        With _videoThumbnailParameters
            If .onlyIfNeeded = True AndAlso Dir(.thumbName) <> "" Then
                Return True
            End If
            If .killThumbs = False AndAlso Dir(.thumbName) <> "" Then
                Return True
            End If

            Try
                'This chunk handles the header if shown
                Dim tscontrolheight As Integer = 64 * CInt(intJPGWidth / 512)
                Using imgTS As Bitmap = New Bitmap(intJPGWidth, intJPGHeight)
                    Using g As Graphics = Graphics.FromImage(imgTS)
                        Dim rectImgSize As RectangleF
                        g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
                        'clear the canvas
                        g.Clear(System.Drawing.ColorTranslator.FromHtml(vtc.headerbackcolor))
                        'add gradient background
                        Dim p1 As System.Drawing.Point = New System.Drawing.Point(0, 0)
                        Dim p2 As System.Drawing.Point = New System.Drawing.Point(intJPGWidth, intJPGHeight)
                        ' Without headergradient both gradient ends use the same colour, so the
                        ' fill is flat. With it, the canvas fades diagonally from the header
                        ' colour at the top-left to light grey at the bottom-right.
                        Dim gbg_end As Color = IIf(vtc.headergradient = True, System.Drawing.ColorTranslator.FromHtml("#cccccc"), _
                                      System.Drawing.ColorTranslator.FromHtml(vtc.headerbackcolor))
                        Using lgb As New System.Drawing.Drawing2D.LinearGradientBrush(p1, p2, System.Drawing.ColorTranslator.FromHtml(vtc.headerbackcolor), gbg_end)
                            g.FillRectangle(lgb, New RectangleF(0, 0, intJPGWidth, intJPGHeight))
                        End Using
                        'start processing 
                        If vtc.useheader = True Then
                            ' File names longer than 57 characters are truncated so the first line
                            ' fits the header area.
                            sbDuration.Append("File Name: " & Mid(.filename, 1, 57))
                            sbDuration.Append(vbCrLf)
                            sbDuration.Append("File Size: " & convertNumbertoData(.filesize) & " (" & .filesize & " bytes)")
                            sbDuration.Append(vbCrLf)
                            sbDuration.Append("Resolution: " & .width & "x" & .height & IIf(.fps.Length > 0, ", " & .fps, ""))
                            sbDuration.Append(vbCrLf)
                            sbDuration.Append("Duration: " & .lengthstring & IIf(.bitrate.Length > 0, ", " & .bitrate, ""))

                            Dim rectTSHeaderRtn As RectangleF = New RectangleF(5, 5, intJPGWidth - 25, tscontrolheight)
                            Dim fontElements() As String = Split(vtc.thumbnailfont, ":")
                            Dim enhFontStyle As FontStyle = Nothing

                            ' Font strings hold name:size:bold:italic:underline. Elements 2 to 4
                            ' are converted implicitly to Boolean, so each must be a value such as
                            ' "True" or "False"; a shorter string throws an index error, which the
                            ' outer Catch turns into False.
                            If fontElements(2) Then _
                                enhFontStyle = FontStyle.Bold
                            If fontElements(3) Then _
                                enhFontStyle = enhFontStyle Or FontStyle.Italic
                            If fontElements(4) Then _
                                enhFontStyle = enhFontStyle Or FontStyle.Underline
                            Using fontTSHeaderRtn As Font = New Font(fontElements(0), CSng(fontElements(1)), enhFontStyle)
                                strFormat.Alignment = StringAlignment.Near
                                strFormat.LineAlignment = StringAlignment.Near
                                ' bDurationPresent is set only once header text has actually been
                                ' drawn, and it decides whether the tile area below excludes the
                                ' header height.
                                If Trim(sbDuration.ToString) <> "" Then
                                    bDurationPresent = True
                                    Using headerBrush As SolidBrush = New SolidBrush(System.Drawing.ColorTranslator.FromHtml(vtc.headerforecolor))
                                        g.DrawString(sbDuration.ToString, fontTSHeaderRtn, headerBrush, rectTSHeaderRtn, strFormat)
                                    End Using
                                End If
                            End Using
                        End If

                        'setup image scaling and coords
                        rectImgSize = New RectangleF(0, 0, intJPGWidth, IIf(bDurationPresent = True, intJPGHeight - tscontrolheight, intJPGHeight))
                        ' The first call, with tile index 1, fills in imgW and imgH, the cell size
                        ' used for every tile and for the extraction size requested from the
                        ' external process.
                        getVideoThumbnailConfig(vtc.tcols, vtc.trows, 1, rectImgSize, imgW, imgH, imgX, imgY, bDurationPresent)
                        Dim tempname As String = System.Guid.NewGuid.ToString
                        Dim vidLength As Integer = convertDurationToSeconds(.lengthstring)
                        ' Integer assignment rounds the per-tile step. For example, a 600-second
                        ' video in a 4 × 4 grid gives 37.5, stored as 38, so tile n is taken at n
                        ' × 38 seconds.
                        Dim incValue As Integer = vidLength / (vtc.tcols * vtc.trows)
                        Dim bSuccess As Boolean = False
                        For _thumbNumber = 1 To vtc.tcols * vtc.trows
                            Dim startTime = _thumbNumber * incValue
                            ' Clamps times that overrun the video. In the 600-second example, tile
                            ' 16 would be at 608, so it moves to 595. Any time that ends up at
                            ' zero or below, as with a 3-second video whose step rounds to 0,
                            ' becomes 1 second.
                            If startTime >= vidLength Then
                                startTime = vidLength - 5
                            End If
                            If startTime <= 0 Then
                                startTime = 1
                            End If
                            ' A GUID prefix keeps each run's temporary frames apart, so the
                            ' wildcard cleanup after the loop removes only this run's files.
                            Dim jpgName As String = LocalAppDataTempFolder & "\" & tempname & "_" & _thumbNumber & ".jpg"
                            Using objProcess As Process = New Process()
                            With objProcess.StartInfo
                                .FileName = EZFPThumbnailPreviewPath
                                .WindowStyle = ProcessWindowStyle.Hidden
                                .CreateNoWindow = True
                                ' Asks for one frame at startTime. Portrait sources are extracted
                                ' at their full resolution, because the drawing code below scales
                                ' them itself; other sources are extracted at the cell size.
                                ' Backslashes are replaced with the platform directory separator.
                                .Arguments = ("-loglevel quiet -y -ss " & convertSecondsToDuration(startTime, True, False) & " -i " & """" & _videoThumbnailParameters.movieName & """" _
                                    & " -s " & If(bPortraitMode = True, _videoThumbnailParameters.width, imgW) & "x" & If(bPortraitMode = True, _videoThumbnailParameters.height, imgH) _
                                    & " -f image2 -vframes 1 " & """" & jpgName & """").Replace("\", Path.DirectorySeparatorChar)
                            End With
                            objProcess.Start()
                            ' Waits with no timeout, unlike the two-minute limit in the
                            ' external-program route.
                            objProcess.WaitForExit()
                            End Using
                            ' A frame that failed to extract leaves its cell showing only the
                            ' background. A single successful frame is enough for the sheet to be
                            ' saved.
                            If File.Exists(jpgName) Then
                                bSuccess = True
                                ' Recomputes only imgX and imgY for this tile's grid position; the
                                ' cell size worked out before the loop is kept.
                                getVideoThumbnailConfig(vtc.tcols, vtc.trows, _thumbNumber, rectImgSize, 0, 0, imgX, imgY, bDurationPresent)
                                Using shadowBrush As SolidBrush = New SolidBrush(backcolorobj)
                                    ' Draws a drop shadow offset by 5 pixels when the border is
                                    ' wider than 5, or by 2 pixels when it is 3 to 5. Borders of 2
                                    ' or less get no shadow.
                                    If vtc.borderwidth > 5 Then
                                        g.FillRectangle(shadowBrush, imgX + vtc.borderwidth + 5, imgY + vtc.borderwidth + 5, imgW - (vtc.borderwidth * 2), imgH - (vtc.borderwidth * 2))
                                    ElseIf vtc.borderwidth > 2 Then
                                        g.FillRectangle(shadowBrush, imgX + vtc.borderwidth + 2, imgY + vtc.borderwidth + 2, imgW - (vtc.borderwidth * 2), imgH - (vtc.borderwidth * 2))
                                    End If
                                End Using
                                'padding code
                                sourceRectangle = New Rectangle(0, 0, imgW, imgH)
                                destinationRectangle = New Rectangle(imgX + vtc.borderwidth, imgY + vtc.borderwidth, imgW - (vtc.borderwidth * 2), imgH - (vtc.borderwidth * 2))

                                If bPortraitMode = True Then
                                    'fill in the background black for padding
                                    Using mypen As System.Drawing.SolidBrush = New SolidBrush(Color.Black)
                                        g.FillRectangle(mypen, destinationRectangle)
                                    End Using
                                    sourceRectangle = New Rectangle(0, 0, .width, .height)
                                    ' Fits the portrait frame to the cell height and centres it
                                    ' with black bars. For example, a 720 × 1280 source in a 320 ×
                                    ' 180 cell gives newwidth 180/1280 × 720 = 101.25, stored as
                                    ' 101. The padding is (320 − 101)/2 = 109.5, which rounds to
                                    ' 110.
                                    Dim newwidth As Integer = imgH / .height * .width
                                    Dim paddingincrement As Integer = (imgW - newwidth) / 2
                                    destinationRectangle = New Rectangle(imgX + vtc.borderwidth + CInt(paddingincrement), imgY + vtc.borderwidth, CInt(newwidth) - (vtc.borderwidth * 2), imgH - (vtc.borderwidth * 2))
                                    Using b As System.Drawing.Bitmap = getIMGFromStream(jpgName)
                                        g.DrawImage(b, destinationRectangle, sourceRectangle, GraphicsUnit.Pixel)
                                    End Using
                                Else
                                    Using b As System.Drawing.Bitmap = getIMGFromStream(jpgName)
                                        g.DrawImage(b, destinationRectangle, sourceRectangle, GraphicsUnit.Pixel)
                                    End Using
                                End If
                                g.DrawRectangle(Pens.Black, imgX + vtc.borderwidth, imgY + vtc.borderwidth, imgW - (vtc.borderwidth * 2), imgH - (vtc.borderwidth * 2))
                                'Apply timestamp
                                If vtc.timestamp > 0 Then
                                    Dim fontElements() As String = Split(vtc.timestampfont, ":")
                                    Dim enhFontStyle As FontStyle = Nothing

                                    If fontElements(2) Then _
                                        enhFontStyle = FontStyle.Bold
                                    If fontElements(3) Then _
                                        enhFontStyle = enhFontStyle Or FontStyle.Italic
                                    If fontElements(4) Then _
                                        enhFontStyle = enhFontStyle Or FontStyle.Underline

                                    Using fontTS As Font = New Font(fontElements(0), CSng(fontElements(1)), enhFontStyle)
                                        ' Timestamp values 2 and 4 align right, and 3 and 4 align
                                        ' to the bottom. With the other values, 1 gives top-left.
                                        strFormat.Alignment = IIf(vtc.timestamp = 2 Or vtc.timestamp = 4, StringAlignment.Far, StringAlignment.Near)
                                        strFormat.LineAlignment = IIf(vtc.timestamp = 3 Or vtc.timestamp = 4, StringAlignment.Far, StringAlignment.Near)
                                        ' The black text is drawn 2 pixels down and right first,
                                        ' and the white text then goes on top at the unshifted
                                        ' spot, which gives a shadow effect that stays readable on
                                        ' light and dark frames.
                                        Dim rectTS As RectangleF = New RectangleF(imgX + vtc.borderwidth + 2, imgY + vtc.borderwidth + 2, imgW - (vtc.borderwidth * 2), imgH - (vtc.borderwidth * 2))
                                        g.DrawString(convertSecondsToDuration(startTime, False, False), fontTS, Brushes.Black, rectTS, strFormat)

                                        strFormat.Alignment = IIf(vtc.timestamp = 2 Or vtc.timestamp = 4, StringAlignment.Far, StringAlignment.Near)
                                        strFormat.LineAlignment = IIf(vtc.timestamp = 3 Or vtc.timestamp = 4, StringAlignment.Far, StringAlignment.Near)
                                        rectTS = New RectangleF(imgX + vtc.borderwidth, imgY + vtc.borderwidth, imgW - (vtc.borderwidth * 2), imgH - (vtc.borderwidth * 2))
                                        g.DrawString(convertSecondsToDuration(startTime, False, False), fontTS, Brushes.White, rectTS, strFormat)
                                    End Using
                                End If

                            End If
                        Next
                        ' Nothing is written when no frame was extracted; the method then returns
                        ' False and any existing thumbnail is left in place.
                        If bSuccess = True Then
                            KillFiles(LocalAppDataTempFolder & "\" & tempname & "*.jpg", False)
                            _elapsedTimerInit()
                            ' The same retry-delete loop as in the other route. It must reset the
                            ' shared timer first, or the 3-second cutoff would be measured from an
                            ' earlier reset.
                            Do Until Dir(.thumbName) = ""
                                Try
                                    Kill(.thumbName)
                                Catch ex As Exception
                                    If _elapsedTime() > 3 Then
                                        Exit Do
                                    End If
                                End Try
                            Loop
                            KillFiles(.thumbName, False)
                            Dim myImageCodecInfo As ImageCodecInfo = GetEncoder(ImageFormat.Jpeg)
                            Dim myEncoderParameters As New EncoderParameters(1)
                            Dim myEncoderParameter As New EncoderParameter(Imaging.Encoder.Quality, 100)
                            myEncoderParameters.Param(0) = myEncoderParameter
                            saveJpegToFile(imgTS, .thumbName)
                        Else
                            bThumb = False
                        End If
                    End Using
                End Using
            Catch ex As Exception
                bThumb = False
            End Try
        End With
        Return bThumb
    End Function
    ''' <summary>
    ''' Busy-waits for p milliseconds, capped at 10 seconds, and returns at once for zero or
    ''' negative values. For example, 2500 waits 2.5 seconds, and 20000 waits only 10. It resets the
    ''' shared timer, so it must not run while a delete loop is timing.
    ''' </summary>
    Private Sub pauseme(ByVal p As Integer)
        If p <= 0 Then Exit Sub
        Me._elapsedTimerInit()
        Do Until _elapsedTime() > 10 Or _elapsedTime() > (p / 1000)
        Loop
    End Sub
    ''' <summary>
    ''' Start time for _elapsedTime, shared by pauseme and both delete loops; every user resets it
    ''' through _elapsedTimerInit before measuring.
    ''' </summary>
    Private _elapsedTimer As DateTime
    Private Sub _elapsedTimerInit()
        _elapsedTimer = Now()
    End Sub
    Private Function _elapsedTime() As Double
        ' Elapsed seconds are measured against the wall clock, so a system clock change during a
        ' wait shifts the result.
        Return Now.Subtract(_elapsedTimer).TotalSeconds
    End Function
End Class
