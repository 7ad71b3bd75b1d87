' Converts an Image to base64 text and back by passing its encoded bytes through a MemoryStream.
Imports System.IO
Imports System.Drawing.Imaging

Public Class ImageHelper
    Public Shared Function ImageToBase64String(image As Image, imageFormat As ImageFormat)
        Using ms As MemoryStream = New MemoryStream
            image.Save(ms, imageFormat)

            Dim buffer As String = Convert.ToBase64String(ms.ToArray)

            ms.Close()

            Return buffer
        End Using
    End Function

    Public Shared Function ImageFromBase64String(base64 As String)
        Using ms As MemoryStream = New MemoryStream(Convert.FromBase64String(base64))
            Dim img As Image
            Using source As Image = Image.FromStream(ms)
                ' Copying into a new Bitmap frees the result from the stream, which GDI+ needs
                ' open for the life of an image loaded by Image.FromStream.
                img = New Bitmap(source)
            End Using

            ms.Close()

            Return img
        End Using
    End Function
End Class
