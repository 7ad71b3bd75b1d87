''' <summary>
''' Holds a font's title, name, size, weight and key, all set together by init, and formats them as
''' "name;size;weight". getFontConfig substitutes Arial for a blank or Nothing name and normal for a
''' blank or Nothing weight, and lowercases the weight. For example, Tahoma, 12 and Bold give
''' "Tahoma;12;bold".
''' </summary>
Public Class ezfpFonts
    Public fontTitle As String
    Public fontName As String
    Public fontSize As Integer
    Public fontWeight As String
    Public key As String

    Public Sub init(_fontTitle As String, _fontName As String, _fontSize As Integer, _fontWeight As String, _key As String)
        fontTitle = _fontTitle
        fontName = _fontName
        fontSize = _fontSize
        fontWeight = _fontWeight
        key = _key
    End Sub

    Public Function getFontConfig() As String
        Dim fontName As String = If(Me.fontName, "")
        If fontName.Trim.Length = 0 Then fontName = "Arial"
        Dim fontSize As String = CStr(Me.fontSize)
        If fontSize.Trim.Length = 0 Then fontSize = "14"
        Dim fontWeight As String = If(Me.fontWeight, "")
        If fontWeight.Trim.Length = 0 Then fontWeight = "normal"
        fontWeight = fontWeight.ToLower
        Return fontName & ";" & fontSize & ";" & fontWeight
    End Function
End Class
