''' <summary>
''' Event data holding an integer command, an integer flag and a string payload.
''' </summary>
Public Class EZFP_EventArgs
    Inherits EventArgs
    Public cmd As Integer
    Public flag As Integer
    Public dta As String

    Public Sub New(ByVal _cmd As Integer, ByVal _flag As Integer, ByVal _dta As String)
        cmd = _cmd
        flag = _flag
        dta = _dta
    End Sub
End Class
