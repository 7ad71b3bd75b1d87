' Stands in for MediaInfoNET.MediaInfo and StreamKind (the MediaInfo wrapper the program ships):
' opens a file with Debian's libmediainfo and reads its report or single fields. The library's
' wide-character API takes and returns 4-byte wchar_t text on Linux, so strings are passed as
' UTF-32.

Public Enum StreamKind
    General = 0
    Visual = 1
End Enum

Public Class MediaInfo

    Private Const LIB_MEDIAINFO As String = "libmediainfo.so.0"

    <DllImport(LIB_MEDIAINFO)> Private Shared Function MediaInfo_New() As IntPtr
    End Function
    <DllImport(LIB_MEDIAINFO)> Private Shared Sub MediaInfo_Delete(handle As IntPtr)
    End Sub
    <DllImport(LIB_MEDIAINFO)> Private Shared Function MediaInfo_Open(handle As IntPtr, fileName As Byte()) As UIntPtr
    End Function
    <DllImport(LIB_MEDIAINFO)> Private Shared Sub MediaInfo_Close(handle As IntPtr)
    End Sub
    <DllImport(LIB_MEDIAINFO)> Private Shared Function MediaInfo_Inform(handle As IntPtr, reserved As UIntPtr) As IntPtr
    End Function
    <DllImport(LIB_MEDIAINFO)> Private Shared Function MediaInfo_Get(handle As IntPtr, streamKind As UIntPtr, streamNumber As UIntPtr, parameter As Byte(), kindOfInfo As UIntPtr, kindOfSearch As UIntPtr) As IntPtr
    End Function
    <DllImport(LIB_MEDIAINFO)> Private Shared Function MediaInfo_Option(handle As IntPtr, optionName As Byte(), value As Byte()) As IntPtr
    End Function

    ' MediaInfo's InfoKind values used by Get_: look the parameter up by name, return its text.
    Private Const INFO_NAME As UInteger = 0
    Private Const INFO_TEXT As UInteger = 1

    Private handle As IntPtr

    Public Sub New()
        handle = MediaInfo_New()
    End Sub

    ''' <summary>
    ''' Opens a file; returns 1 when it could be read, 0 when not.
    ''' </summary>
    Public Function Open(fileName As String) As Integer
        ' The program's paths use backslashes (its folders end in one); the library takes the
        ' system's separator.
        Return CInt(MediaInfo_Open(handle, toWide(fileName.Replace("\"c, IO.Path.DirectorySeparatorChar))).ToUInt32())
    End Function

    Public Sub Close()
        MediaInfo_Close(handle)
    End Sub

    ''' <summary>
    ''' The report of the open file, in the format chosen with Option_("Inform", ...): text by
    ''' default, "HTML" for a page.
    ''' </summary>
    Public Function Inform() As String
        Return fromWide(MediaInfo_Inform(handle, UIntPtr.Zero))
    End Function

    ''' <summary>
    ''' One field of a stream of the open file, e.g. Get_(StreamKind.Visual, 0, "Width"); "" when
    ''' the file or the field is missing.
    ''' </summary>
    Public Function Get_(kind As StreamKind, streamNumber As Integer, parameter As String) As String
        Return fromWide(MediaInfo_Get(handle, New UIntPtr(CUInt(kind)), New UIntPtr(CUInt(streamNumber)), toWide(parameter), New UIntPtr(INFO_TEXT), New UIntPtr(INFO_NAME)))
    End Function

    ''' <summary>
    ''' Sets a library option, e.g. Option_("Inform", "HTML"); returns the library's answer.
    ''' </summary>
    Public Function Option_(optionName As String, Optional value As String = "") As String
        Return fromWide(MediaInfo_Option(handle, toWide(optionName), toWide(value)))
    End Function

    Protected Overrides Sub Finalize()
        MediaInfo_Delete(handle)
    End Sub

    Private Shared Function toWide(s As String) As Byte()
        Return Text.Encoding.UTF32.GetBytes(If(s, "") & ChrW(0))
    End Function

    Private Shared Function fromWide(p As IntPtr) As String
        If p = IntPtr.Zero Then Return ""
        Dim sb As New Text.StringBuilder()
        Dim offset As Integer = 0
        Do
            Dim c As Integer = Marshal.ReadInt32(p, offset)
            If c = 0 Then Exit Do
            sb.Append(Char.ConvertFromUtf32(c))
            offset += 4
        Loop
        Return sb.ToString()
    End Function

End Class
