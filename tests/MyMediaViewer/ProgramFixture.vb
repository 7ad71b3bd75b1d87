Imports System.Threading
Imports System.Windows.Forms
Imports MyMediaViewer
Imports MyMediaViewer.module2

'EazyFlixPix started inside the test process the way frmSplash starts it: the program folder is a new
'temporary folder (frmSplash takes Application.StartupPath), then MainStartup runs on a thread of its own,
'which keeps running the program's message loop. Tests run the program's code on that thread with Run.
'The program keeps its state in globals, so there is one program for all tests (collection "Program").
Public Class ProgramFixture
    Implements IDisposable

    Public ReadOnly Folder As String

    'The program's main window: the default instance of the program's thread (VB's default form
    'instances belong to the thread that reaches them)
    Public Shared Main As frmMain
    Private ReadOnly uiThread As Thread
    Private ReadOnly started As New ManualResetEvent(False)
    Private startError As Exception

    Public Sub New()
        'As the README's run line: Mono's WebBrowser takes its engine (the stand-in mono-webkit beside the
        'tests) from this variable when a browser is made
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
        Folder = Path.Combine(Path.GetTempPath(), "ezfp-tests", Guid.NewGuid.ToString("N"), "EazyFlixPix")
        Directory.CreateDirectory(Folder)
        'The programs the code starts live beside the exe: copy them into the program folder
        Dim build As String = AppDomain.CurrentDomain.BaseDirectory
        For Each f As String In {"EazyImageThumbnailGenerator.exe", "PriveVan.exe", "EZFPUtility.exe"}
            If File.Exists(Path.Combine(build, f)) Then File.Copy(Path.Combine(build, f), Path.Combine(Folder, f))
        Next
        If File.Exists(Path.Combine(build, "mtn.exe")) Then
            Directory.CreateDirectory(Path.Combine(Folder, "plugins", "mtn"))
            File.Copy(Path.Combine(build, "mtn.exe"), Path.Combine(Folder, "plugins", "mtn", "mtn.exe"))
        End If
        'The plugin folders the build makes beside the program (MakePluginFolders)
        For Each d As String In {"jquery.animateSprite", Path.Combine("colorbox", "images"), Path.Combine("fancytree", "skin-eazyflixpix"), "slickgrid", "jquery-colorpicker"}
            Directory.CreateDirectory(Path.Combine(Folder, "plugins", d))
        Next
        uiThread = New Thread(AddressOf programThread)
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        Assert.True(started.WaitOne(TimeSpan.FromMinutes(3)), "the program did not start")
        If startError IsNot Nothing Then Throw New Exception("the program did not start", startError)
    End Sub

    Private Sub programThread()
        Try
            'No test reaches an outside address: the servers' settings point at this machine (port 9
            'refuses) until a test points one at its stand-in
            For Each name As String In {"RegistrationServerURL", "VendorServerURL", "UpdateCheckServerURL", "DownloadParamsServerURL", "MediaConfigServerURL", "SetupDownloadServerURL", "TMDbAPIURL", "TMDbWebsiteURL"}
                MyMediaViewer.My.Settings(name) = "http://127.0.0.1:9/"
            Next
            'As frmSplash_Load: the folders, then the settings, then MainStartup (frmSplash's timer)
            LocalAppDataFolder = Folder
            LocalAppTagImageFolder = LocalAppDataFolder & "\tag_images"
            LocalAppDataTempFolder = LocalAppDataFolder & "\temp"
            LocalAppScenesFolder = LocalAppDataFolder & "\cache\video_scenes"
            APP_IS_RUNNING = True
            bypassUpdateConfig = True
            doInitMySettings()
            Directory.CreateDirectory(LocalAppTagImageFolder)
            Directory.CreateDirectory(LocalAppDataTempFolder)
            'The database prompt is a dialog; the tests use the default library
            MyMediaViewer.My.Settings.BypassDBPrompt = True
            MainStartup()
            Main = MyMediaViewer.My.MyProject.Forms.frmMain
            If Not bLoadInitComplete Then Throw New Exception("MainStartup did not complete")
        Catch ex As Exception
            startError = ex
        End Try
        started.Set()
        If startError Is Nothing Then Application.Run()
    End Sub

    'Runs f on the program's thread, as the program's own events run, and returns its result
    Public Function Run(Of T)(f As Func(Of T)) As T
        Return CType(Main.Invoke(f), T)
    End Function

    Public Sub Run(a As Action)
        Main.Invoke(a)
    End Sub

    'A new empty folder under the test's own folder, for media the test makes
    Public Function NewFolder(name As String) As String
        Dim d As String = Path.Combine(Path.GetDirectoryName(Folder), name & "-" & Guid.NewGuid.ToString("N").Substring(0, 6))
        Directory.CreateDirectory(d)
        Return d
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            'A page the program waits for keeps its thread in a DoEvents loop, which would take the quit
            'message: the program ends from its own message loop
            Dim until As Date = Now.AddSeconds(60)
            While Now < until AndAlso CBool(Main.Invoke(Function() New Diagnostics.StackTrace().GetFrames().Any(Function(f) f.GetMethod().Name = "DoEvents")))
                Thread.Sleep(250)
            End While
            'As the program's own exit: forms that refuse to close unless the program is ending close
            Main.Invoke(New Action(Sub()
                                       g_ApplicationExit = 99
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                           Try
                                               f.Dispose()
                                           Catch
                                           End Try
                                       Next
                                       Application.ExitThread()
                                   End Sub))
            uiThread.Join(TimeSpan.FromSeconds(30))
        Catch
        End Try
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class
