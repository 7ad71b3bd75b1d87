''' <summary>
''' Holds a tag string and an integer type, and gives each instance its own empty MyHTML
''' StringBuilder at construction.
''' </summary>
Public Class TagAssignedObject

    Sub New(ByVal intag As String, ByVal intyp As Integer)
        _tag = intag
        _typ = intyp
        _myHTML = New System.Text.StringBuilder
    End Sub

    Public Property MyHTML As System.Text.StringBuilder
    Public Property Tag As String
    Public Property Typ As Integer

End Class
