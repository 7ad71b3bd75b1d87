' Stand-in for mtn.exe, Movie Thumbnailer, which VideoThumbnailCreator starts to make a video's
' thumbnail sheet. It honours the options that decide the sheet: -c columns, -r rows, -w width of
' the sheet, -g gap between the frames, -k background colour (RRGGBB), -O output folder, -o suffix
' of the output name (default "_s.jpg") and the movie (the last argument). The frames are taken
' evenly over the movie with ffmpeg and tiled by ffmpeg into <folder>/<movie name>_<suffix>. The
' other options (header, fonts, timestamps, quality, step) are accepted and ignored.
Module mtn

    Function Main(args As String()) As Integer
        Dim cols As Integer = 3, rows As Integer = 0, width As Integer = 1024, gap As Integer = 0
        Dim background As String = "000000", outFolder As String = "", suffix As String = "_s.jpg"
        Dim movie As String = ""
        Dim withValue As String = "cCrRwgkOofFsLjhbDTBEnpvy"
        Dim i As Integer = 0
        Do While i < args.Length
            Dim a As String = args(i)
            If a.Length = 2 AndAlso a.StartsWith("-") AndAlso withValue.Contains(a.Substring(1)) Then
                ' A value never starts with "-": an empty font name leaves "-f" without one.
                Dim v As String = ""
                If i + 1 < args.Length AndAlso Not args(i + 1).StartsWith("-") Then
                    v = args(i + 1)
                    i += 1
                End If
                Select Case a.Substring(1)
                    Case "c" : Integer.TryParse(v, cols)
                    Case "r" : Integer.TryParse(v, rows)
                    Case "w" : Integer.TryParse(v, width)
                    Case "g" : Integer.TryParse(v, gap)
                    Case "k" : If v.Length = 6 Then background = v
                    Case "O" : outFolder = nativePath(v)
                    Case "o" : If v.Length > 0 Then suffix = v
                End Select
            ElseIf Not a.StartsWith("-") Then
                movie = nativePath(a)
            End If
            i += 1
        Loop
        If movie.Length = 0 OrElse Not File.Exists(movie) Then
            Console.Error.WriteLine("mtn: movie not found: " & movie)
            Return 1
        End If
        If cols < 1 Then cols = 1
        If rows < 1 Then rows = 1
        If gap < 0 Then gap = 0
        If outFolder.Length = 0 Then outFolder = Path.GetDirectoryName(Path.GetFullPath(movie))
        Dim outFile As String = Path.Combine(outFolder, Path.GetFileNameWithoutExtension(movie) & suffix)

        Dim duration As Double = getDuration(movie)
        Dim cellWidth As Integer = Math.Max(16, (width - (cols + 1) * gap) \ cols)
        If cellWidth Mod 2 = 1 Then cellWidth -= 1
        Dim work As String = Path.Combine(Path.GetTempPath(), "mtn_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(work)
        Try
            Dim frames As Integer = 0
            For n As Integer = 0 To cols * rows - 1
                ' Frame n sits in the middle of the n-th of cols * rows equal parts of the movie.
                Dim t As Double = If(duration > 0, duration * (n + 0.5) / (cols * rows), 0)
                Dim frame As String = Path.Combine(work, "f" & (frames + 1).ToString("000") & ".jpg")
                runFFmpeg("-loglevel quiet -y -ss " & t.ToString("0.###", Globalization.CultureInfo.InvariantCulture) & " -i """ & movie & """ -frames:v 1 -vf scale=" & cellWidth & ":-2 """ & frame & """")
                If File.Exists(frame) Then frames += 1
            Next
            If frames = 0 Then
                Console.Error.WriteLine("mtn: no frame could be read from " & movie)
                Return 1
            End If
            If File.Exists(outFile) Then File.Delete(outFile)
            runFFmpeg("-loglevel quiet -y -i """ & Path.Combine(work, "f%03d.jpg") & """ -vf ""tile=" & cols & "x" & rows & ":margin=" & gap & ":padding=" & gap & ":color=0x" & background & """ -frames:v 1 -q:v 2 """ & outFile & """")
            If Not File.Exists(outFile) Then
                Console.Error.WriteLine("mtn: unable to write " & outFile)
                Return 1
            End If
            Return 0
        Finally
            Try
                Directory.Delete(work, True)
            Catch ex As Exception
            End Try
        End Try
    End Function

    ' The callers build Windows paths; on Linux the backslashes are folder separators.
    Private Function nativePath(p As String) As String
        If Path.DirectorySeparatorChar <> "\"c Then p = p.Replace("\"c, Path.DirectorySeparatorChar)
        Return p
    End Function

    ' Seconds, from the "Duration: hh:mm:ss.xx" line ffmpeg prints about its input; 0 when unknown.
    Private Function getDuration(movie As String) As Double
        Dim info As String = runFFmpeg("-hide_banner -i """ & movie & """")
        Dim m = Text.RegularExpressions.Regex.Match(info, "Duration:\s*(\d+):(\d+):(\d+(?:\.\d+)?)")
        If Not m.Success Then Return 0
        Return CInt(m.Groups(1).Value) * 3600 + CInt(m.Groups(2).Value) * 60 + Double.Parse(m.Groups(3).Value, Globalization.CultureInfo.InvariantCulture)
    End Function

    ' Runs ffmpeg (beside this program, else on the PATH) and returns what it wrote to stderr.
    Private Function runFFmpeg(arguments As String) As String
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ffmpeg.exe")
        If Path.DirectorySeparatorChar <> "\"c OrElse Not File.Exists(exe) Then exe = "ffmpeg"
        Dim psi As New ProcessStartInfo(exe, arguments)
        psi.UseShellExecute = False
        psi.CreateNoWindow = True
        psi.RedirectStandardError = True
        psi.RedirectStandardOutput = True
        Using p As Process = Process.Start(psi)
            p.StandardOutput.ReadToEndAsync()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Return err
        End Using
    End Function

End Module
