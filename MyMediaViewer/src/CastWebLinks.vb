' Looks up a performer's details on a background worker. When an IMDB or TMDB id comes back, it
' writes links into the page element with id "cast-links" by running a script in a web browser.
' PerformerName and Source must be set before the worker starts, because DoWork reads
' PerformerName on the worker thread. A Source of 1 targets the main window's browser; any other
' value targets the edit-cast browser.
Imports System.ComponentModel

Public Class CastWebLinks
    Private _performerName As String 'Represents the performer name that needs to be displayed in cast info
    Private _source As Integer 'Represents the window source
    Private _html As String = ""
    Public bgwGetWebLinks As BackgroundWorker
    Public Sub New()
        bgwGetWebLinks = New BackgroundWorker()
        bgwGetWebLinks.WorkerSupportsCancellation = True
        AddHandler bgwGetWebLinks.DoWork, AddressOf GetWebLinks_DoWork
        AddHandler bgwGetWebLinks.RunWorkerCompleted, AddressOf GetWebLinks_RunWorkerCompleted
    End Sub

    ''' <summary>
    ''' The lookup always runs to completion. Cancellation is checked only afterwards, and a
    ''' cancelled run discards the result.
    ''' </summary>
    Private Sub GetWebLinks_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim a As ActorDetail = GetActorDetail(PerformerName)
        If Not bgwGetWebLinks.CancellationPending Then
            e.Result = a
        Else
            e.Result = Nothing
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Runs after DoWork finishes. When the run was cancelled, the page is left untouched.
    ''' </summary>
    Private Sub GetWebLinks_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        If Not e.Cancelled Then
            Dim a As ActorDetail = e.Result
            If (IsSomething(a.IMDB_ID) Or IsSomething(a.TMDB_ID)) Then
                Dim wb As EZFP_Webbrowser = If(Me.Source = 1, frmMain.WebBrowser1, frmEditCast.wbEditTagCast)
                ' The link markup goes through EscapeHTML before it is placed inside the
                ' double-quoted string of the script passed to the browser.
                Dim script As String = "$(""#cast-links"").html(""" & EscapeHTML(getActorIMDBHTMLLink(a.IMDB_ID, a.TMDB_ID, Me.Source)) & """);"
                execJSScript(wb, script, False)
            End If
        End If
    End Sub

    Public Property PerformerName() As String
        Get
            Return _performerName
        End Get
        Set(value As String)
            _performerName = value
        End Set
    End Property

    Public Property Source() As Integer
        Get
            Return _source
        End Get
        Set(value As Integer)
            _source = value
        End Set
    End Property

    Public Property Html() As String
        Get
            Return _html
        End Get
        Set(value As String)
            _html = value
        End Set
    End Property
End Class
