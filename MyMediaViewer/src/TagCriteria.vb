''' <summary>
''' One tag of a tag group being saved (VideoSearch.savePicTagPreset): stored as a searchcriteria
''' row with the group name as movie, the category and the tag as value1.
''' </summary>
Public Class TagCriteria
    Public category As String = ""
    Public value As String = ""

    Public Sub New()
    End Sub

    Public Sub New(ByVal _category As String, ByVal _value As String)
        category = _category
        value = _value
    End Sub
End Class
