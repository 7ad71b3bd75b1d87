' Stands in for the browser engine that Mono's WebBrowser control loads when MONO_BROWSER_ENGINE=webkit
' (Mono.WebBrowser.Manager.GetNewInstance: assembly mono-webkit, class Mono.WebKit.WebBrowser, an
' IWebBrowser) and for its navigation (INavigation). Go reads the page, a local file or http/https
' through WebClient, and raises the engine's load events in the order the control expects: LoadStarted
' (the control's Navigating) at once, then, once the caller's thread is back in its message loop,
' LoadCommited (Navigated) and LoadFinished (DocumentCompleted). The page is parsed with HtmlAgilityPack
' (Document.vb, Element.vb). It draws nothing and runs no script. Members that nothing calls throw
' NotSupportedException.

Imports System.IO
Imports System.Net
Imports System.Threading

Public Class WebBrowser
    Implements IWebBrowser, INavigation

    Private page As Document
    Private ReadOnly pageWindow As New Window(Me)
    ' Pages gone to, and the one shown (Back and Forward move in it)
    Private ReadOnly history As New List(Of String)
    Private historyIndex As Integer = -1
    ' Counts loads: a load that a later one overtook ends unseen
    Private loads As Integer
    Private loading As Boolean
    Private closed As Boolean

    Public Event KeyDown As NodeEventHandler Implements IWebBrowser.KeyDown
    Public Event KeyPress As NodeEventHandler Implements IWebBrowser.KeyPress
    Public Event KeyUp As NodeEventHandler Implements IWebBrowser.KeyUp
    Public Event MouseClick As NodeEventHandler Implements IWebBrowser.MouseClick
    Public Event MouseDoubleClick As NodeEventHandler Implements IWebBrowser.MouseDoubleClick
    Public Event MouseDown As NodeEventHandler Implements IWebBrowser.MouseDown
    Public Event MouseEnter As NodeEventHandler Implements IWebBrowser.MouseEnter
    Public Event MouseLeave As NodeEventHandler Implements IWebBrowser.MouseLeave
    Public Event MouseMove As NodeEventHandler Implements IWebBrowser.MouseMove
    Public Event MouseUp As NodeEventHandler Implements IWebBrowser.MouseUp
    Public Event Focus As EventHandler Implements IWebBrowser.Focus
    Public Event Alert As AlertEventHandler Implements IWebBrowser.Alert
    Public Event LoadStarted As LoadStartedEventHandler Implements IWebBrowser.LoadStarted
    Public Event LoadCommited As LoadCommitedEventHandler Implements IWebBrowser.LoadCommited
    Public Event ProgressChanged As ProgressChangedEventHandler Implements IWebBrowser.ProgressChanged
    Public Event LoadFinished As LoadFinishedEventHandler Implements IWebBrowser.LoadFinished
    Public Event StatusChanged As StatusChangedEventHandler Implements IWebBrowser.StatusChanged
    Public Event SecurityChanged As SecurityChangedEventHandler Implements IWebBrowser.SecurityChanged
    Public Event ContextMenuShown As ContextMenuEventHandler Implements IWebBrowser.ContextMenuShown
    Public Event NavigationRequested As NavigationRequestedEventHandler Implements IWebBrowser.NavigationRequested

    ' No page opens a window of its own (no script runs)
    Public Custom Event CreateNewWindow As CreateNewWindowEventHandler Implements IWebBrowser.CreateNewWindow
        AddHandler(value As CreateNewWindowEventHandler)
        End AddHandler
        RemoveHandler(value As CreateNewWindowEventHandler)
        End RemoveHandler
        RaiseEvent(sender As Object, e As CreateNewWindowEventArgs)
        End RaiseEvent
    End Event

#Region "The control's window (nothing is drawn)"

    Public Function Load(handle As IntPtr, width As Integer, height As Integer) As Boolean Implements IWebBrowser.Load
        Return True
    End Function

    Public ReadOnly Property Initialized As Boolean Implements IWebBrowser.Initialized
        Get
            Return True
        End Get
    End Property

    Public Sub Shutdown() Implements IWebBrowser.Shutdown
        closed = True
    End Sub

    Public Sub FocusIn(focus As FocusOption) Implements IWebBrowser.FocusIn
    End Sub

    Public Sub FocusOut() Implements IWebBrowser.FocusOut
    End Sub

    Public Sub Activate() Implements IWebBrowser.Activate
    End Sub

    Public Sub Deactivate() Implements IWebBrowser.Deactivate
    End Sub

    Public Sub Resize(width As Integer, height As Integer) Implements IWebBrowser.Resize
    End Sub

#End Region

    Public ReadOnly Property Document As IDocument Implements IWebBrowser.Document
        Get
            Return page
        End Get
    End Property

    Public ReadOnly Property Window As IWindow Implements IWebBrowser.Window
        Get
            Return pageWindow
        End Get
    End Property

    Public ReadOnly Property Navigation As INavigation Implements IWebBrowser.Navigation
        Get
            Return Me
        End Get
    End Property

    ' No script runs
    Public Sub ExecuteScript(script As String) Implements IWebBrowser.ExecuteScript
    End Sub

#Region "Navigation"

    Public Sub Go(url As String) Implements INavigation.Go
        open(absoluteUri(url), True)
    End Sub

    Public Function Back() As Boolean Implements INavigation.Back
        If Not CanGoBack Then Return False
        historyIndex -= 1
        open(history(historyIndex), False)
        Return True
    End Function

    Public Function Forward() As Boolean Implements INavigation.Forward
        If Not CanGoForward Then Return False
        historyIndex += 1
        open(history(historyIndex), False)
        Return True
    End Function

    Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
        Get
            Return historyIndex > 0
        End Get
    End Property

    Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
        Get
            Return historyIndex < history.Count - 1
        End Get
    End Property

    Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
        Get
            Return history.Count
        End Get
    End Property

    ' Reads the page again. The control's Refresh, which Mono's control also calls itself each time its
    ' form's Enabled changes (every ShowDialog), drops the control's document first; only LoadFinished
    ' gives it back. As Internet Explorer's refresh, which keeps the document and raises no
    ' DocumentCompleted (the program's DocumentCompleted handlers call Refresh under -forcerefresh), it
    ' is LoadFinished without an address: the control marks its document ready, then fails to make
    ' DocumentCompleted's Uri and raises none. A load under way gives the document back itself.
    Public Sub Reload(opt As ReloadOption) Implements INavigation.Reload
        If page Is Nothing OrElse loading Then Exit Sub
        Dim html As String = read(page.address)
        If html IsNot Nothing Then page = New Document(page.address, html)
        Try
            RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(Nothing))
        Catch ex As ArgumentNullException
        End Try
    End Sub

    ' A path becomes a file: address; a query after it stays the query
    Private Shared Function absoluteUri(url As String) As String
        Dim u As Uri = Nothing
        If Not Uri.TryCreate(url, UriKind.Absolute, u) Then u = New Uri(Path.GetFullPath(url))
        Dim q As Integer = url.IndexOf("?"c)
        If Not u.IsFile OrElse url.StartsWith("file:", StringComparison.OrdinalIgnoreCase) OrElse q < 0 Then Return u.AbsoluteUri
        Return New Uri(url.Substring(0, q)).AbsoluteUri & url.Substring(q)
    End Function

    ' The control raises Navigating from LoadStarted; the page comes once the caller's thread is back
    ' in its message loop, as an engine's pages do
    Private Sub open(address As String, addToHistory As Boolean)
        loads += 1
        loading = True
        Dim load As Integer = loads
        RaiseEvent LoadStarted(Me, New LoadStartedEventArgs(address, ""))
        Dim ctx As SynchronizationContext = SynchronizationContext.Current
        If ctx Is Nothing Then
            finish(load, address, addToHistory)
        Else
            ctx.Post(Sub(state) finish(load, address, addToHistory), Nothing)
        End If
    End Sub

    Private Sub finish(load As Integer, address As String, addToHistory As Boolean)
        If closed OrElse load <> loads Then Exit Sub
        loading = False
        Dim html As String = read(address)
        If html Is Nothing Then
            ' An address no engine reads (the program's own commands, which its Navigating handlers
            ' take): the load stops and the page shown stays
            If page IsNot Nothing Then RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(page.address))
            Exit Sub
        End If
        page = New Document(address, html)
        If addToHistory Then
            history.RemoveRange(historyIndex + 1, history.Count - historyIndex - 1)
            history.Add(address)
            historyIndex = history.Count - 1
        End If
        RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(address))
        If load = loads AndAlso Not closed Then RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(address))
    End Sub

    ' The page's text; Nothing for an address that is neither a file, http(s) nor about:blank. A page
    ' that cannot be read is empty, as an engine's error page.
    Private Shared Function read(address As String) As String
        Dim u As New Uri(address)
        Try
            If u.IsFile Then Return File.ReadAllText(u.LocalPath)
            If u.Scheme = Uri.UriSchemeHttp OrElse u.Scheme = Uri.UriSchemeHttps Then
                Using wc As New WebClient With {.Encoding = Text.Encoding.UTF8}
                    Return wc.DownloadString(u)
                End Using
            End If
        Catch
            Return ""
        End Try
        If address = "about:blank" Then Return ""
        Return Nothing
    End Function

#End Region

#Region "Not called"

    Public Property Offline As Boolean Implements IWebBrowser.Offline
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As Boolean)
            Throw New NotSupportedException()
        End Set
    End Property

    Public Sub Render(data As Byte()) Implements IWebBrowser.Render
        Throw New NotSupportedException()
    End Sub

    Public Sub Render(html As String) Implements IWebBrowser.Render
        Throw New NotSupportedException()
    End Sub

    Public Sub Render(html As String, uri As String, contentType As String) Implements IWebBrowser.Render
        Throw New NotSupportedException()
    End Sub

    Public Sub [Stop]() Implements INavigation.Stop
        Throw New NotSupportedException()
    End Sub

    Public Sub Home() Implements INavigation.Home
        Throw New NotSupportedException()
    End Sub

    Public Sub Reload() Implements INavigation.Reload
        Throw New NotSupportedException()
    End Sub

    Public Sub Go(index As Integer) Implements INavigation.Go
        Throw New NotSupportedException()
    End Sub

    Public Sub Go(index As Integer, relative As Boolean) Implements INavigation.Go
        Throw New NotSupportedException()
    End Sub

    Public Sub Go(url As String, flags As LoadFlags) Implements INavigation.Go
        Throw New NotSupportedException()
    End Sub

#End Region

End Class
