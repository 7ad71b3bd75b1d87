''' <summary>
''' What getExeFileInfo reads from an executable.
''' </summary>
Public Class FileExeInfo
    ''' <summary>
    ''' File description of the version resource (or the file name); Nothing when the file could not be read.
    ''' </summary>
    Public ldescription As String
End Class
