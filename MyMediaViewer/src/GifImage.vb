Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' The frames of a GIF file, read through a stream (GDI+ file calls get no path mapping).
''' GetNextFrame steps through the frames in order and hands out a copy of each, which the
''' caller owns; after the last frame it starts again at the first.
''' </summary>
Public Class GifImage
    Implements IDisposable

    Private gifImg As Image
    Private gifStream As MemoryStream
    Private dimension As FrameDimension

    Public frameCount As Integer = 0
    ''' <summary>
    ''' Index of the frame GetNextFrame returned last; -1 before the first call.
    ''' </summary>
    Public currentFrame As Integer = -1

    Public Sub New(ByVal path As String)
        ' The stream must stay open as long as the image is used.
        gifStream = New MemoryStream(File.ReadAllBytes(path))
        gifImg = Image.FromStream(gifStream)
        dimension = New FrameDimension(gifImg.FrameDimensionsList(0))
        frameCount = gifImg.GetFrameCount(dimension)
    End Sub

    Public Function GetNextFrame() As Image
        If IsNothing(gifImg) OrElse frameCount <= 0 Then Return Nothing
        currentFrame += 1
        If currentFrame >= frameCount Then currentFrame = 0
        gifImg.SelectActiveFrame(dimension, currentFrame)
        Return New Bitmap(gifImg)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not IsNothing(gifImg) Then
            gifImg.Dispose()
            gifImg = Nothing
        End If
        If Not IsNothing(gifStream) Then
            gifStream.Dispose()
            gifStream = Nothing
        End If
    End Sub

End Class
