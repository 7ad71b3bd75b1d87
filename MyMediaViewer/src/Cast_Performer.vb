''' <summary>
''' A performer found by a cast search (TMDb search/person or IAFD), listed for the user to choose from.
''' </summary>
Public Class Cast_Performer
    ''' <summary>Key of the entry in the result list.</summary>
    Public UID As String = ""
    ''' <summary>TMDb person id.</summary>
    Public ID As String = ""
    Public Performer_name As String = ""
    ''' <summary>Portrait address.</summary>
    Public Imgurl As String = ""
    ''' <summary>Performer page (IAFD).</summary>
    Public Url As String = ""
    ''' <summary>HTML shown with the result.</summary>
    Public Description As String = ""
    ''' <summary>1 female, 2 male, 0 unknown (as ActorDetail takes it).</summary>
    Public Gender As Integer = 0
End Class
