' Stand-in for EazyImageThumbnailGenerator.exe, the separate program EazyFlixPix starts to make a
' picture thumbnail out of its own process (frmMain doSpawnImageThumbnailGeneration). Its one
' argument is "source|target|width|height|HQ": the source picture is drawn at width x height
' (HQ 1 in high quality, 0 quickly) and saved as a JPEG at target. The caller waits 15 seconds and
' then looks for the target file.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Module EazyImageThumbnailGenerator

    Function Main(args As String()) As Integer
        Dim parts() As String = Split(String.Join(" ", args).Trim(""""c), "|")
        If parts.Length < 5 Then
            Console.Error.WriteLine("usage: EazyImageThumbnailGenerator ""source|target|width|height|HQ""")
            Return 1
        End If
        Dim source As String = nativePath(parts(0)), target As String = nativePath(parts(1))
        Dim width, height As Integer
        If Not Integer.TryParse(parts(2), width) OrElse Not Integer.TryParse(parts(3), height) OrElse width < 1 OrElse height < 1 Then
            Console.Error.WriteLine("EazyImageThumbnailGenerator: bad size " & parts(2) & "x" & parts(3))
            Return 1
        End If
        Dim hq As Boolean = parts(4).Trim = "1"
        Try
            Using src As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(source)))
                Using bmp As New Bitmap(width, height, PixelFormat.Format24bppRgb)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.Clear(Color.White)
                        If hq Then
                            g.CompositingQuality = CompositingQuality.HighQuality
                            g.SmoothingMode = SmoothingMode.HighQuality
                            g.PixelOffsetMode = PixelOffsetMode.HighQuality
                            g.InterpolationMode = InterpolationMode.HighQualityBicubic
                        Else
                            g.InterpolationMode = InterpolationMode.Bilinear
                        End If
                        g.DrawImage(src, New Rectangle(0, 0, width, height))
                    End Using
                    Dim jpeg As ImageCodecInfo = ImageCodecInfo.GetImageEncoders().First(Function(c) c.FormatID = ImageFormat.Jpeg.Guid)
                    Using ep As New EncoderParameters(1)
                        ep.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, If(hq, 95L, 85L))
                        Dim folder As String = Path.GetDirectoryName(Path.GetFullPath(target))
                        If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
                        Using fs As New FileStream(target, FileMode.Create, FileAccess.Write)
                            bmp.Save(fs, jpeg, ep)
                        End Using
                    End Using
                End Using
            End Using
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("EazyImageThumbnailGenerator: " & ex.Message)
            Return 1
        End Try
    End Function

    ' The caller builds Windows paths; on Linux the backslashes are folder separators.
    Private Function nativePath(p As String) As String
        If Path.DirectorySeparatorChar <> "\"c Then p = p.Replace("\"c, Path.DirectorySeparatorChar)
        Return p
    End Function

End Module
