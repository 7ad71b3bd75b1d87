''' <summary>
''' One entry of a category or folder filter drop-down: the value shown and how many media carry it.
''' </summary>
Public Class CategoryFolderFilterCount
    Public value As String = ""
    Public count As Integer = 0
End Class
