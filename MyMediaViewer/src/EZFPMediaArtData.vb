''' <summary>
''' Holds one media artwork record: numeric identifiers, a position and image type, the raw image
''' bytes, and several text fields. The constructor copies each argument into its property, then
''' swaps any Nothing text argument for an empty string, so those six strings start non-null. Bio is
''' not a constructor argument and always starts empty. disposeMe drops only the image bytes.
''' </summary>
Public Class EZFPMediaArtData

#Region "Properties"
    Property ID As Integer
    Property Remoteid As Integer
    Property Position As Integer
    Property Imagetype As Integer
    Property Description As String
    Property Img As Byte()
    Property Category As String
    Property Tag As String
    Property Name1 As String
    Property Name2 As String
    Property Flag As String
    Property Bio As String
#End Region

#Region "New"
    Sub New(ByVal iD As Integer, ByVal remoteid As Integer,
            ByVal position As Integer, ByVal imagetype As Integer,
            ByVal description As String, ByVal img() As Byte,
            ByVal category As String, ByVal tag As String,
            ByVal name1 As String, ByVal name2 As String,
            ByVal flag As String)

        ' Set property values.
        Me.ID = iD
        Me.Remoteid = remoteid
        Me.Position = position
        Me.Imagetype = imagetype
        Me.Description = description
        Me.Img = img
        Me.Category = category
        Me.Tag = tag
        Me.Name1 = name1
        Me.Name2 = name2
        Me.Flag = flag
        Me.Bio = ""
        ' These checks run after the plain assignments, so a Nothing argument ends up as ""
        ' instead of staying Nothing.
        If IsNothing(description) Then Me.Description = ""
        If IsNothing(category) Then Me.Category = ""
        If IsNothing(tag) Then Me.Tag = ""
        If IsNothing(name1) Then Me.Name1 = ""
        If IsNothing(name2) Then Me.Name2 = ""
        If IsNothing(flag) Then Me.Flag = ""
    End Sub
#End Region

#Region "Methods"

    ''' <summary>
    ''' Only the Img reference is cleared; the other properties keep their values, and any other
    ''' holder of the same array still has it.
    ''' </summary>
    Public Sub disposeMe()
        Me.Img = Nothing
    End Sub


#End Region

End Class
