''' <summary>
''' State of the internet content browser, kept between runs in icb.bin (BinaryFormatter).
''' </summary>
<Serializable()>
Public Class InternetContentBrowserHistory
    Public lasturl As String = ""
    Public selectedFolder As String = ""
    Public urlHistory As New Collection
    ''' <summary>Download folders.</summary>
    Public folders As New Dictionary(Of String, String)
    ''' <summary>Downloads by key.</summary>
    Public downloadFilesList As New Dictionary(Of String, RequestState)
End Class
