' Stands in for ExpTreeLib.CShItem, the shell item of a folder: here a file-system folder known
' by its path.

Public Class CShItem

    Public ReadOnly Property Path As String

    Private Sub New(path As String)
        Me.Path = path
    End Sub

    ''' <summary>
    ''' The item for a folder path, or Nothing when the folder does not exist.
    ''' </summary>
    Public Shared Function GetCShItem(path As String) As CShItem
        If String.IsNullOrEmpty(path) OrElse Not IO.Directory.Exists(path) Then Return Nothing
        Dim full As String = IO.Path.GetFullPath(path)
        ' The root keeps its separator; other folders lose a trailing one.
        If full.Length > IO.Path.GetPathRoot(full).Length Then full = full.TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar)
        Return New CShItem(full)
    End Function

End Class
