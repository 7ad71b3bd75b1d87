Imports System.Drawing
Imports System.Windows.Forms
Imports MyMediaViewer
Imports MyMediaViewer.module2

'Start, opening a video with EazyFlixPix, -database NAME, the other switches, and the end
'of the program through the main menu and for an update: each test starts the program as a process (ProgramProcess),
'because frmSplash reads its switches from the command line and End ends the process.
Public Class LaunchTests

    <Fact>
    Public Sub StartShowsTheDatabasePromptThenTheMainWindowOnANewLibrary()
        Using prog As New ProgramProcess
            Dim p As Process = prog.Start()
            Assert.True(ProgramProcess.WaitFor(Function() ProgramProcess.Windows("^Database Manager$").Any, 120), "no database prompt" & vbLf & prog.Printed)
            'Untick "Show database selection prompt on startup", then Switch database
            ProgramProcess.Click(ProgramProcess.Windows("^Show database selection prompt on startup$").First, 8, 21)
            ProgramProcess.Click(ProgramProcess.Windows("^Switch database$").First, 20, 15)
            Assert.True(prog.WaitForMainWindow(p), "no main window" & vbLf & prog.Printed)
            'the first page of a new library is the setup wizard
            Assert.True(ProgramProcess.WaitFor(Function() File.ReadAllText(prog.FilePath("temp", "videolibrary.htm")).Contains("smartwizard")))
            Assert.Equal(0, CInt(prog.Query("mmvdb.sdf", "SELECT COUNT(*) FROM movies")))
            Assert.Equal("True", prog.GetUserSetting("BypassDBPrompt"))
            p.Kill()
            p.WaitForExit()

            'The next start keeps the choice: no prompt
            Dim prompted As Boolean = False
            p = prog.Start()
            Assert.True(ProgramProcess.WaitFor(Function()
                                                   prompted = prompted OrElse ProgramProcess.Windows("^Database Manager$").Any
                                                   Return p.HasExited OrElse File.Exists(prog.FilePath("temp", "videolibrary.htm"))
                                               End Function, 120))
            Assert.False(prompted)
            Assert.False(p.HasExited)
        End Using
    End Sub

    <Fact>
    Public Sub SecondStartHandsOverToTheRunningCopy()
        Using prog As New ProgramProcess
            Dim first As Process = prog.Start("-database", "mmvdb")
            Assert.True(prog.WaitForMainWindow(first), prog.Printed)
            Dim second As Process = prog.Start()
            Assert.True(second.WaitForExit(60000), "the second copy did not end")
            'It asked the running copy to show itself ("2"), which takes the message
            Assert.True(ProgramProcess.WaitFor(Function() Not Directory.Exists(prog.FilePath("messages")) OrElse Not Directory.GetFiles(prog.FilePath("messages")).Any, 15))
            Assert.True(Directory.Exists(prog.FilePath("messages")))
            Assert.False(first.HasExited)
        End Using
    End Sub

    <Fact>
    Public Sub OpenFileStartsTheProgramAndPlaysTheVideo()
        Using prog As New ProgramProcess
            Dim video As String = prog.MakeVideo("open me.mp4")
            prog.SetUserSetting("BypassDBPrompt", "True")
            Dim p As Process = prog.Start("-open", video)
            Assert.True(prog.WaitForMainWindow(p), prog.Printed)
            Assert.True(ProgramProcess.WaitFor(Function() CInt(If(prog.Query("mmvdb.sdf", "SELECT plays FROM movies WHERE filename = @0", "open me.mp4"), 0)) = 1, 60), "the video was not played" & vbLf & prog.Printed)
            Assert.Equal(1, CInt(prog.Query("mmvdb.sdf", "SELECT COUNT(*) FROM paths")))
        End Using
    End Sub

    <Fact>
    Public Sub FilePathHandsTheVideoToTheRunningCopy()
        Using prog As New ProgramProcess
            Dim video As String = prog.MakeVideo("handed over.mp4")
            Dim first As Process = prog.Start("-database", "mmvdb")
            Assert.True(prog.WaitForMainWindow(first), prog.Printed)
            Dim second As Process = prog.Start(video)
            Assert.True(second.WaitForExit(60000), "the second copy did not end")
            Assert.True(ProgramProcess.WaitFor(Function() CInt(If(prog.Query("mmvdb.sdf", "SELECT plays FROM movies WHERE filename = @0", "handed over.mp4"), 0)) = 1, 60), "the running copy did not play the video" & vbLf & prog.Printed)
            Threading.Thread.Sleep(3000)
            Assert.False(first.HasExited, prog.Printed)
        End Using
    End Sub

    <Fact>
    Public Sub OpenMissingFileEndsWithoutStarting()
        Using prog As New ProgramProcess
            Dim p As Process = prog.Start("-open", Path.Combine(prog.Folder, "no such video.mp4"))
            Assert.True(p.WaitForExit(60000), "the program did not end")
            Assert.False(File.Exists(prog.FilePath("temp", "videolibrary.htm")))
        End Using
    End Sub

    <Fact>
    Public Sub DatabaseSwitchOpensThatDatabaseWithoutThePrompt()
        Using prog As New ProgramProcess
            prog.AddDatabase("mmvdb")
            prog.AddDatabase("Family")
            Dim p As Process = prog.Start("-database", "family")
            Assert.True(prog.WaitForMainWindow(p), prog.Printed)
            'Saved as given; the list is matched without case
            Assert.Equal("family.sdf", prog.GetUserSetting("defaultUserDatabase"))
            'MainStartup marks the run in the database it opened
            Assert.Equal("0", prog.Query("Family.sdf", "SELECT value1 FROM configsettings WHERE parameter = 'applifecycle'"))
            Assert.Null(prog.Query("mmvdb.sdf", "SELECT value1 FROM configsettings WHERE parameter = 'applifecycle'"))
            Assert.Empty(ProgramProcess.Windows("^Database Manager$"))
        End Using
    End Sub

    <Fact>
    Public Sub DatabaseSwitchWithAnUnlistedNameKeepsTheDefaultAndAsks()
        Using prog As New ProgramProcess
            Dim p As Process = prog.Start("-database", "nosuch")
            Assert.True(ProgramProcess.WaitFor(Function() ProgramProcess.Windows("^Database Manager$").Any, 120), "no database prompt" & vbLf & prog.Printed)
            Assert.Null(prog.GetUserSetting("defaultUserDatabase"))
        End Using
    End Sub

    <Fact>
    Public Sub SlideshowSwitchOnlySaysItWasRemoved()
        Using prog As New ProgramProcess
            Dim p As Process = prog.Start("-slideshow")
            Assert.True(ProgramProcess.WaitFor(Function() ProgramProcess.Windows("^EazyFlixPix$").Any, 60), "no message" & vbLf & prog.Printed)
            ProgramProcess.Click(ProgramProcess.Windows("^OK$").Last, 10, 10)
            Assert.True(p.WaitForExit(30000), "the program did not end")
            Assert.False(File.Exists(prog.FilePath("temp", "videolibrary.htm")))
        End Using
    End Sub

    <Fact>
    Public Sub DefaultPositionSwitchIgnoresTheSavedWindowPosition()
        Using prog As New ProgramProcess
            prog.AddDatabase("mmvdb")
            prog.SetUserSetting("BypassDBPrompt", "True")
            'A main window saved as a window (not maximized) of 320 x 240 at 20, 30
            For Each kv In {({"formview0", "0:0:0:0:0"}), ({"containerleft", "20"}), ({"containertop", "30"}), ({"containerwidth", "320"}), ({"containerheight", "240"})}
                prog.Execute("mmvdb.sdf", "INSERT INTO configsettings (parameter, value1) VALUES (@0, @1)", kv(0), kv(1))
            Next
            Dim saved As Func(Of Boolean) = Function() ProgramProcess.Windows("EazyFlixPix$").Any(Function(x) ProgramProcess.Geometry(x).Size = New Size(320, 240))

            'Without the switch the saved window comes back
            Dim p As Process = prog.Start()
            Assert.True(prog.WaitForMainWindow(p), prog.Printed)
            Assert.True(ProgramProcess.WaitFor(saved, 15))
            p.Kill()
            p.WaitForExit()

            'With it the main window has its default place: maximized
            File.Delete(prog.FilePath("temp", "videolibrary.htm"))
            p = prog.Start("-defaultposition")
            Assert.True(prog.WaitForMainWindow(p), prog.Printed)
            Threading.Thread.Sleep(2000)
            Assert.False(saved())
            Dim screenSize() As String = ProgramProcess.Xdotool("getdisplaygeometry").Split(" "c)
            Assert.Contains(ProgramProcess.Windows("EazyFlixPix$"), Function(x) ProgramProcess.Geometry(x).Size = New Size(CInt(screenSize(0)), CInt(screenSize(1))))
        End Using
    End Sub

    '-forcerefresh: the pages' DocumentCompleted handlers refresh their page; the program reaches its
    'main window and then goes idle, not reloading its pages without end
    <Fact>
    Public Sub ForceRefreshSwitchStartsAndGoesIdle()
        Using prog As New ProgramProcess
            prog.SetUserSetting("BypassDBPrompt", "True")
            Dim p As Process = prog.Start("-forcerefresh")
            Assert.True(prog.WaitForMainWindow(p), prog.Printed)
            Threading.Thread.Sleep(10000)
            Dim cpu As TimeSpan = p.TotalProcessorTime
            Threading.Thread.Sleep(5000)
            Assert.False(p.HasExited, prog.Printed)
            Assert.True((p.TotalProcessorTime - cpu).TotalSeconds < 1, "busy: " & (p.TotalProcessorTime - cpu).ToString)
        End Using
    End Sub

    'With "Always check for updates on startup" ticked (a new library's default), the start offers
    'the update server's newer version; Update ends the program and starts PriveVan beside it, which installs
    'it (EZFPUtility renames its EazyFlixPix.tmp)
    <Fact>
    Public Sub UpdateInstallsTheNewerVersionFromTheUpdateServer()
        Using prog As New ProgramProcess, web As New WebServicesStandIn, pv As New PriveVanProgram
            web.WriteFile("ezfpversion.txt", "99.9")
            pointUpdateCheckAt(prog, web)
            File.Copy(pv.FilePath("PriveVan.exe.config"), prog.FilePath("PriveVan.exe.config"))
            PriveVanProgram.MakeUpdateZip(Path.Combine(pv.ServerFolder, "ezfpclient_updates.zip"), "new")
            pv.StartServer()
            prog.SetUserSetting("BypassDBPrompt", "True")
            Dim p As Process = prog.Start()
            Assert.True(prog.WaitForMainWindow(p), prog.Printed)
            Assert.True(ProgramProcess.WaitFor(Function() ProgramProcess.Windows("^Update$").Any, 60), "no update offered" & vbLf & prog.Printed)
            'Update, clicked again until the warning that keys of earlier versions may not work with v99.9 comes
            '(the offer comes while the start is still busy), then Yes to it until the program ends
            Assert.True(ProgramProcess.WaitFor(Function()
                                                   For Each w As String In ProgramProcess.Windows("^Update$")
                                                       ProgramProcess.Click(w, 20, 10)
                                                   Next
                                                   Return p.HasExited OrElse ProgramProcess.Windows("^Yes$").Any
                                               End Function, 60), "no warning" & vbLf & prog.Printed)
            Assert.False(p.HasExited, "updated without the warning")
            Assert.True(ProgramProcess.WaitFor(Function()
                                                   For Each w As String In ProgramProcess.Windows("^Yes$")
                                                       ProgramProcess.Click(w, 20, 10)
                                                   Next
                                                   Return p.WaitForExit(2000)
                                               End Function, 60), "the program did not end")
            Assert.True(ProgramProcess.WaitFor(Function() File.ReadAllText(prog.FilePath("EazyFlixPix.exe")) = "new", 60), "the update was not installed")
            Assert.Equal("plugins new", File.ReadAllText(prog.FilePath("plugins", "readme.txt")))
        End Using
    End Sub

    'The box unticked ("autoupdate" False): the start asks the update server nothing, though it has a newer
    'version ("Startup complete" is logged after the start's check)
    <Fact>
    Public Sub StartMakesNoUpdateCheckWhenTheBoxIsUnticked()
        Using prog As New ProgramProcess, web As New WebServicesStandIn
            web.WriteFile("ezfpversion.txt", "99.9")
            pointUpdateCheckAt(prog, web)
            prog.AddDatabase("mmvdb")
            prog.Execute("mmvdb.sdf", "INSERT INTO configsettings (parameter, value1) VALUES (@0, @1)", "autoupdate", "False")
            prog.SetUserSetting("BypassDBPrompt", "True")
            Dim p As Process = prog.Start("-logupdate")
            Dim checkLog As String = Path.Combine(web.Folder, "ezfpcheckupdates.log")
            Assert.True(ProgramProcess.WaitFor(Function() File.Exists(checkLog) OrElse File.Exists(prog.FilePath("applog.txt")) AndAlso File.ReadAllText(prog.FilePath("applog.txt")).Contains("Startup complete"), 120), prog.Printed)
            Assert.False(File.Exists(checkLog), "an update check was made")
            Assert.False(p.HasExited)
        End Using
    End Sub

    'EazyFlixPix.exe.config's UpdateCheckServerURL pointed at the web services stand-in
    Private Shared Sub pointUpdateCheckAt(prog As ProgramProcess, web As WebServicesStandIn)
        Dim config As String = File.ReadAllText(prog.FilePath("EazyFlixPix.exe.config"))
        File.WriteAllText(prog.FilePath("EazyFlixPix.exe.config"), System.Text.RegularExpressions.Regex.Replace(config, "(""UpdateCheckServerURL""[^>]*>\s*<value>)[^<]*", "${1}" & web.URL))
    End Sub

    'The status bar's database name opens the database's folder in Explorer: the stand-in beside the
    'program prints the folder and its listing, the database selected
    <Fact>
    Public Sub DatabaseNameShowsItsFolderInExplorer()
        Using prog As New ProgramProcess
            prog.SetUserSetting("BypassDBPrompt", "True")
            Dim p As Process = prog.Start()
            Assert.True(prog.WaitForMainWindow(p), prog.Printed)
            'The database name is the last item of the status bar (the main window is maximized)
            Dim screenSize() As String = ProgramProcess.Xdotool("getdisplaygeometry").Split(" "c)
            ProgramProcess.Click(Nothing, CInt(screenSize(0)) - 60, CInt(screenSize(1)) - 14)
            Assert.True(ProgramProcess.WaitFor(Function() prog.Printed.Contains(prog.Folder & vbLf & "  cache/" & vbLf), 30), prog.Printed)
            Assert.Contains(vbLf & "* mmvdb.sdf" & vbLf, prog.Printed)
        End Using
    End Sub

    <Fact>
    Public Sub EndInTheMainMenuClosesTheProgram()
        Using prog As New ProgramProcess
            prog.SetUserSetting("BypassDBPrompt", "True")
            Dim p As Process = prog.Start("-logupdate")
            Assert.True(prog.WaitForMainWindow(p), prog.Printed)
            Assert.True(ProgramProcess.WaitFor(Function() File.Exists(prog.FilePath("applog.txt")) AndAlso File.ReadAllText(prog.FilePath("applog.txt")).Contains("Startup complete"), 60))
            '-logupdate logs the start
            Assert.Contains("Starting App: ", File.ReadAllText(prog.FilePath("applog.txt")))
            clickExit(ProgramProcess.Windows("EazyFlixPix$").First)
            Assert.True(p.WaitForExit(60000), "the program did not end")
            'cleanupAndUnload ended it: the run is marked complete for the next start, the side panels kept
            Assert.Equal("1", prog.Query("mmvdb.sdf", "SELECT value1 FROM configsettings WHERE parameter = 'applifecycle'"))
            Assert.NotNull(prog.Query("mmvdb.sdf", "SELECT value1 FROM configsettings WHERE parameter = 'sidebarpanelsettings'"))
        End Using
    End Sub

    'Movies in the main window win, then the last item of its menu, Exit
    Private Shared Sub clickExit(win As String)
        Dim main As Rectangle = ProgramProcess.Geometry(win)
        ProgramProcess.Click(win, 42, 13)
        Dim menu As String = Nothing
        Assert.True(ProgramProcess.WaitFor(Function()
                                               menu = ProgramProcess.Windows("^$").FirstOrDefault(Function(w)
                                                                                                    Dim r As Rectangle = ProgramProcess.Geometry(w)
                                                                                                    Return r.X - main.X < 20 AndAlso r.Y - main.Y > 15 AndAlso r.Y - main.Y < 45 AndAlso r.Width < 400 AndAlso r.Height > 100
                                                                                                End Function)
                                               Return menu IsNot Nothing
                                           End Function, 15), "the menu did not open")
        ProgramProcess.Click(menu, 20, ProgramProcess.Geometry(menu).Height - 12)
    End Sub

    'Exit keeps the main window's place as closing the window does: a window moved and
    'ended with Exit has its new place saved for the next start
    <Fact>
    Public Sub ExitKeepsTheWindowWhereItWasLeft()
        Using prog As New ProgramProcess
            prog.AddDatabase("mmvdb")
            prog.SetUserSetting("BypassDBPrompt", "True")
            'A main window saved as a window of 640 x 480 at 20, 30
            For Each kv In {({"formview0", "0:0:0:0:0"}), ({"containerleft", "20"}), ({"containertop", "30"}), ({"containerwidth", "640"}), ({"containerheight", "480"})}
                prog.Execute("mmvdb.sdf", "INSERT INTO configsettings (parameter, value1) VALUES (@0, @1)", kv(0), kv(1))
            Next
            Dim p As Process = prog.Start("-logupdate")
            Assert.True(ProgramProcess.WaitFor(Function() File.Exists(prog.FilePath("applog.txt")) AndAlso File.ReadAllText(prog.FilePath("applog.txt")).Contains("Startup complete"), 120), prog.Printed)
            Dim win As String = Nothing
            Assert.True(ProgramProcess.WaitFor(Function()
                                                   win = ProgramProcess.Windows("EazyFlixPix$").FirstOrDefault(Function(x) ProgramProcess.Geometry(x).Size = New Size(640, 480))
                                                   Return win IsNot Nothing
                                               End Function, 15))
            'moved as a window manager moves it
            ProgramProcess.Xdotool("windowmove " & win & " 200 150")
            Assert.True(ProgramProcess.WaitFor(Function() ProgramProcess.Geometry(win).Location = New Point(200, 150), 10))
            clickExit(win)
            Assert.True(p.WaitForExit(60000), "the program did not end")
            Assert.Equal({"0:0:0:0:0", "200", "150", "640", "480"}, {"formview0", "containerleft", "containertop", "containerwidth", "containerheight"}.Select(Function(n) CStr(prog.Query("mmvdb.sdf", "SELECT value1 FROM configsettings WHERE parameter = @0", n))))
        End Using
    End Sub
End Class

'The tray icon, the show/hide hotkeys and arranging the borderless main window, on the program
'started in the test process; each test leaves the main window as it found it.
<Collection("Program")>
Public Class MainWindowTests
    Private ReadOnly p As ProgramFixture
    Public Sub New(p As ProgramFixture)
        Me.p = p
    End Sub

    'A message as Windows delivers it to the main window (WndProc is protected)
    Private Sub sendMessage(msg As Integer, wParam As Integer)
        Dim m As Message = Message.Create(ProgramFixture.Main.Handle, msg, New IntPtr(wParam), IntPtr.Zero)
        GetType(frmMain).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ProgramFixture.Main, New Object() {m})
    End Sub

    Private Function restoreMaximized() As Boolean
        If hasMainContainer Then doBorderLessContainer(False)
        Return ProgramFixture.Main.Visible
    End Function

    <Fact>
    Public Sub HideAndShowHotkeysHideAndShowTheMainWindow()
        Const WM_HOTKEY As Integer = &H312
        p.Run(Sub() sendMessage(WM_HOTKEY, ezfpAppHotKey.hide))
        Assert.False(p.Run(Function() ProgramFixture.Main.Visible))
        p.Run(Sub() sendMessage(WM_HOTKEY, ezfpAppHotKey.show))
        Assert.True(p.Run(Function() ProgramFixture.Main.Visible))
        Assert.True(p.Run(Function() restoreMaximized()))
    End Sub

    <Fact>
    Public Sub TrayShowBringsBackTheHiddenWindowCentred()
        Dim items As String() = p.Run(Function() ProgramFixture.Main.MainMenu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray)
        Assert.Equal({"Show", "Slideshows", "", "Check for updates...", "", "Exit"}, items)
        p.Run(Sub() sendMessage(&H312, ezfpAppHotKey.hide))
        p.Run(Sub() ProgramFixture.Main.MainMenu.Items("TrayShowMainEZFPForm").PerformClick())
        Dim r As Rectangle = p.Run(Function() ProgramFixture.Main.Bounds)
        Dim area As Rectangle = p.Run(Function() Screen.FromControl(ProgramFixture.Main).WorkingArea)
        Assert.True(p.Run(Function() ProgramFixture.Main.Visible))
        Assert.Equal(CInt(area.Width * 0.75), r.Width)
        Assert.Equal(area.Left + (area.Width - r.Width) \ 2, r.Left)
        Assert.True(p.Run(Function() restoreMaximized()))
    End Sub

    <Fact>
    Public Sub TitleBarDoubleClickSwitchesBetweenWindowAndMaximisedAndKeepsTheWindow()
        p.Run(Sub() restoreMaximized())
        Dim doubleClick As Action = Sub() GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ProgramFixture.Main.pnlTopBorder, New Object() {EventArgs.Empty})
        Dim area As Rectangle = p.Run(Function() Screen.FromControl(ProgramFixture.Main).WorkingArea)

        'Maximised -> a window with borders
        p.Run(doubleClick)
        Assert.True(hasMainContainer)
        Dim windowed As Rectangle = p.Run(Function() ProgramFixture.Main.Bounds)
        Assert.True(windowed.Width < area.Width)
        Assert.True(p.Run(Function() ProgramFixture.Main.pnlLeftBorder.Visible))

        'and back: the window's place is kept for the next time
        p.Run(doubleClick)
        Assert.False(hasMainContainer)
        Assert.Equal(area, p.Run(Function() ProgramFixture.Main.Bounds))
        Assert.Equal(CStr(windowed.Width), p.Run(Function() getConfigValueByParam("containerwidth")))
        Assert.Equal(CStr(windowed.Top), p.Run(Function() getConfigValueByParam("containertop")))
    End Sub

    <Fact>
    Public Sub VideoSidePanelHeaderCollapsesAndExpandsThePanel()
        Dim before As Integer = p.Run(Function() ProgramFixture.Main.SplitContainer3.SplitterDistance)
        p.Run(Sub() ProgramFixture.Main.doExpandCollapseTree(0, 0))
        Assert.True(g_sidebarPanelSettings.vidLeftPanelCollapsed)
        Assert.Equal(EZFPPANELCOLLAPSED_WIDTH, p.Run(Function() ProgramFixture.Main.SplitContainer3.SplitterDistance))
        p.Run(Sub() ProgramFixture.Main.doExpandCollapseTree(0, 0))
        Assert.False(g_sidebarPanelSettings.vidLeftPanelCollapsed)
        Assert.Equal(before, p.Run(Function() ProgramFixture.Main.SplitContainer3.SplitterDistance))
    End Sub
End Class
