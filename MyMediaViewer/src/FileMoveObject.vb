''' <summary>
''' Describes a batch of media files to move into a target directory. It carries the category name
''' and id, a media type, an operation code, a reload flag and a list of media objects, each with an
''' ID, full path and file name. moveerrors and totalMoved collect the outcome. The constructor sets
''' renameIfFileExists to True.
''' </summary>
Public Class FileMoveObject

    Structure mediaObject
        Dim ID As Integer
        Dim fullpath As String
        Dim filename As String
    End Structure

    Public category As String = ""
    Public categoryid As Integer = -1
    Public mtype As Integer
    Public renameIfFileExists As Boolean = True
    Public mediaCollection As New List(Of mediaObject)
    Public moveerrors As String = ""
    Public totalMoved As Integer = 0
    Public moveDirectory As String
    Public operation As Integer
    Public noReload As Boolean = False

    Public Sub New(ByVal category As String, ByVal categoryid As Integer, ByVal mtype As Integer _
                   , ByVal renameIfFileExists As Boolean, ByVal moveDirectory As String, ByVal operation As Integer)
        Me.category = category
        Me.categoryid = categoryid
        Me.mtype = mtype
        Me.renameIfFileExists = True
        Me.moveDirectory = moveDirectory
        Me.operation = operation

    End Sub
End Class
