Imports System.Data.SqlServerCe
Imports System.Drawing
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports MyMediaViewer
Imports MyMediaViewer.module2

<Collection("Program")>
Public Class SettingsTests
    Private ReadOnly p As ProgramFixture
    Public Sub New(p As ProgramFixture)
        Me.p = p
    End Sub

    'Answers the dialogs of type T the program shows next, one answer per showing, in order: a timer of the
    'program's thread (it ticks in the dialogs' modal loops too) hands each shown dialog to its answer
    Friend Shared Sub AnswerDialogs(Of T As Form)(p As ProgramFixture, ParamArray answers() As Action(Of T))
        p.Run(Sub()
                  Dim i As Integer = 0
                  Dim answered As T = Nothing
                  Dim ticks As Integer = 0
                  Dim tm As New Windows.Forms.Timer With {.Interval = 150}
                  AddHandler tm.Tick, Sub()
                                          ticks += 1
                                          If answered IsNot Nothing AndAlso Not answered.Visible Then answered = Nothing
                                          Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible)
                                          If f IsNot Nothing AndAlso answered Is Nothing Then
                                              answered = f
                                              'a dialog shown again at once by the same call counts as a new showing
                                              AddHandler f.VisibleChanged, Sub(s, e) If Not CType(s, Form).Visible Then answered = Nothing
                                              i += 1
                                              answers(i - 1)(f)
                                          End If
                                          If i >= answers.Length OrElse ticks > 400 Then tm.Stop()
                                      End Sub
                  tm.Start()
              End Sub)
    End Sub

    'A click on a button as the user makes it, also on a tab page not in front (PerformClick acts only on a
    'button that can take the focus)
    Friend Shared Sub ClickOn(b As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(b, New Object() {EventArgs.Empty})
    End Sub

    'The program's default form instances: call only on the program's thread (they are kept per thread)
    Friend Shared Function Fm() As MyMediaViewer.My.MyProject.MyForms
        Return MyMediaViewer.My.MyProject.Forms
    End Function

    'The value of a configsettings row read through a new connection to the database file
    Friend Shared Function StoredConfig(p As ProgramFixture, param As String) As String
        Dim file As String = p.Run(Function() ezfpDBName)
        Using conn As New SqlCeConnection(p.Run(Function() getDBConnectionString(file)))
            conn.Open()
            Using cmd As New SqlCeCommand("SELECT value1 FROM configsettings WHERE parameter = @0", conn)
                cmd.Parameters.AddWithValue("@0", param)
                Dim r As Object = cmd.ExecuteScalar()
                Return If(r Is Nothing OrElse IsDBNull(r), Nothing, CStr(r))
            End Using
        End Using
    End Function

    'A restart as far as the settings go: a new settings window fills itself and the globals from the
    'database, with saving held off as frmSplash and MainStartup do
    Friend Shared Sub RestartSettings(p As ProgramFixture)
        p.Run(Sub()
                  bypassUpdateConfig = True
                  Fm.frmSettings.Dispose()
                  Fm.frmSettings.configuration()
                  bypassUpdateConfig = False
              End Sub)
    End Sub

    'An exception with its first frames (Mono's Exception.ToString fails on some traces)
    Friend Shared Function describe(ex As Exception) As String
        If TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing Then ex = ex.InnerException
        Dim s As String = ex.GetType.Name & ": " & ex.Message
        Try
            Dim st As New Diagnostics.StackTrace(ex, True)
            For i As Integer = 0 To Math.Min(st.FrameCount, 8) - 1
                Dim fr = st.GetFrame(i)
                s &= vbLf & "  at " & fr.GetMethod.DeclaringType.Name & "." & fr.GetMethod.Name & " " & Path.GetFileName(fr.GetFileName) & ":" & fr.GetFileLineNumber
            Next
        Catch
        End Try
        If ex.InnerException IsNot Nothing Then s &= vbLf & " inner " & describe(ex.InnerException)
        Return s
    End Function

    'Every form of the program opens (its default instance, on the program's thread, owned by the
    'main window as the program shows them) and closes without an error
    <Fact>
    Public Sub EveryFormOpens()
        Dim failed As New List(Of String)
        Dim forms = GetType(MyMediaViewer.My.MyProject).GetNestedTypes(BindingFlags.NonPublic Or BindingFlags.Public).First(Function(t) t.Name = "MyForms")
        'My.Forms is kept per thread: the program's is taken on its thread
        Dim inst As Object = p.Run(Function() GetType(MyMediaViewer.My.MyProject).GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static).GetValue(Nothing))
        Dim uiErrors As New List(Of Exception)
        Dim onError As New ThreadExceptionEventHandler(Sub(s, e) uiErrors.Add(e.Exception))
        'Errors raised in the forms' events reach the program's handler, which would end the program after its
        'dialog: the folder browser flag keeps it quiet and the test's own handler records them
        Dim refused As New List(Of Form)
        p.Run(Sub()
                  SHOWING_FOLDER_BROWSER = True
                  AddHandler Application.ThreadException, onError
              End Sub)
        Try
            For Each pr As PropertyInfo In forms.GetProperties()
                Dim name As String = pr.Name
                If name = "frmMain" OrElse name = "frmSplash" Then Continue For
                Dim err As String = p.Run(Function()
                                              uiErrors.Clear()
                                              Try
                                                  Dim f As Form = CType(pr.GetValue(inst), Form)
                                                  'a window another test left open has opened already
                                                  If f.Visible Then Return ""
                                                  If TypeOf f Is frmSnapWindow Then
                                                      'the snap overlay is shown for a window (doSnapWindow) and closed by doUnSnapWindow
                                                      CType(f, frmSnapWindow).doSnapWindow(2, ProgramFixture.Main)
                                                      Application.DoEvents()
                                                      CType(f, frmSnapWindow).doUnSnapWindow()
                                                  Else
                                                      'shown as a dialog and closed from its modal loop, so the default instance
                                                      'stays as the program keeps it (a closed dialog is not disposed)
                                                      Dim ticks As Integer = 0
                                                      Dim tm As New Windows.Forms.Timer With {.Interval = 100}
                                                      AddHandler tm.Tick, Sub()
                                                                              ticks += 1
                                                                              If ticks = 2 Then f.Close()
                                                                              If ticks = 10 AndAlso f.Visible Then f.Hide() : refused.Add(f)
                                                                              If ticks >= 10 Then tm.Stop()
                                                                          End Sub
                                                      tm.Start()
                                                      'Mono's modal loop leaves a form that was hidden meanwhile disabled
                                                      f.Enabled = True
                                                      f.ShowDialog(ProgramFixture.Main)
                                                      tm.Stop()
                                                  End If
                                              Catch ex As Exception
                                                  uiErrors.Add(ex)
                                              End Try
                                              Return String.Join(vbLf, uiErrors.Select(Function(ex) name & ": " & describe(ex)))
                                          End Function)
                If err <> "" Then failed.Add(err)
            Next
        Finally
            p.Run(Sub()
                      RemoveHandler Application.ThreadException, onError
                      'forms that refuse to close outside the program's exit are let go
                      For Each f As Form In refused
                          f.Dispose()
                      Next
                      SHOWING_FOLDER_BROWSER = False
                  End Sub)
        End Try
        Assert.True(failed.Count = 0, String.Join(vbLf & vbLf, failed))
    End Sub

    'The folder browser shows the file system's folders: a folder expanded in its tree lists the
    'folders under it, and the folder chosen is the dialog's answer
    <Fact>
    Public Sub FolderBrowserShowsTheFileSystemFolders()
        Dim d As String = p.NewFolder("browse")
        Directory.CreateDirectory(Path.Combine(d, "alpha"))
        Directory.CreateDirectory(Path.Combine(d, "beta"))
        Dim shown As New List(Of String)
        AnswerDialogs(Of frmFolderBrowser)(p, Sub(f)
                                                   f.ExpTree1.ExpandANode(ExpTreeLib.CShItem.GetCShItem(d))
                                                   Dim tv As TreeView = f.ExpTree1.Controls.OfType(Of TreeView).First
                                                   tv.SelectedNode.Expand()
                                                   For Each n As TreeNode In tv.SelectedNode.Nodes
                                                       shown.Add(n.Text)
                                                   Next
                                                   ClickOn(f.cbOk)
                                               End Sub)
        Assert.Equal(DialogResult.OK, p.Run(Function() globalShowFolderBrowserDialog(ProgramFixture.Main)))
        Assert.Equal(d, p.Run(Function() Fm.frmFolderBrowser.txtSelectedFolder.Text))
        Assert.Equal({"alpha", "beta"}, shown.ToArray)
    End Sub

    'A setting changed in the settings dialog is stored in the database and is what a
    'restarted program shows
    <Fact>
    Public Sub SettingChangedInTheDialogIsReadBackAfterARestart()
        AnswerDialogs(Of frmSettings)(p, Sub(f)
                                             f.chkVidContScroll.Checked = False
                                             f.Close()
                                         End Sub)
        p.Run(Sub() ProgramFixture.Main.displaySettings(0))
        Assert.Equal("False", StoredConfig(p, "vscroll"))
        Try
            RestartSettings(p)
            Assert.False(p.Run(Function() Fm.frmSettings.chkVidContScroll.Checked))
            Assert.Equal("False", StoredConfig(p, "vscroll"))
        Finally
            p.Run(Sub() Fm.frmSettings.chkVidContScroll.Checked = True)
        End Try
    End Sub

    'Settings... of the program options (code 100) opens the settings window on the page settingsTab
    'holds, without an error
    <Fact>
    Public Sub SettingsMenuOpensTheSettingsWindow()
        Dim page As Integer = -1
        AnswerDialogs(Of frmSettings)(p, Sub(f)
                                             page = f.TabControl1.SelectedIndex
                                             f.Close()
                                         End Sub)
        p.Run(Sub() ProgramFixture.Main.SettingsToolStripMenuItem.PerformClick())
        Assert.Equal(p.Run(Function() settingsTab), page)
    End Sub

    'Video Settings > Player Settings: the MPlayer settings window opens, saves a change and closes,
    'and the settings window can be used again (Mono enables the windows a dialog disabled when it closes);
    'opened again after a restart (a new window), it shows what was saved, also without mplayer
    <Fact>
    Public Sub AdvancedVideoSettingsOpenAndSaveAChange()
        Dim saved() As String = {"v3fontconfig", "v3outputdriver", "v3outputdrivercmd", "v3commandline"}
        Dim kept() As String = saved.Select(Function(s) StoredConfig(p, s)).ToArray
        Dim fontCache As Boolean = (kept(0) = "True")
        Dim settingsEnabled As Boolean = False
        Dim shown As String = ""
        AnswerDialogs(Of frmAdvancedVideoSettings)(p, Sub(f)
                                                          f.chkMplayerDisableFontConfig.Checked = Not fontCache
                                                          f.cmboMplayerVideoOutputDriver.SelectedIndex = 4 'user defined
                                                          f.txtOutputDriverCmd.Text = "-vo xv"
                                                          f.txtv3MediaPlayerCommandLine.Text = "-nosound"
                                                          ClickOn(f.cbClose)
                                                      End Sub,
                                                      Sub(f)
                                                          shown = String.Join("|", f.chkMplayerDisableFontConfig.Checked, f.cmboMplayerVideoOutputDriver.Text, f.txtOutputDriverCmd.Text, f.txtv3MediaPlayerCommandLine.Text)
                                                          ClickOn(f.cbClose)
                                                      End Sub)
        AnswerDialogs(Of frmSettings)(p, Sub(f)
                                             ClickOn(f.cbAdvancedVideoSettings)
                                             settingsEnabled = f.Enabled
                                             'a restart: a new MPlayer settings window, made as configuration() makes it
                                             'at start (its colours), while saving is held off
                                             bypassUpdateConfig = True
                                             Fm.frmAdvancedVideoSettings.Dispose()
                                             Fm.frmAdvancedVideoSettings.recolorMe()
                                             bypassUpdateConfig = False
                                             ClickOn(f.cbAdvancedVideoSettings)
                                             'a disabled window would not close
                                             f.Enabled = True
                                             f.Close()
                                         End Sub)
        Try
            p.Run(Sub() ProgramFixture.Main.displaySettings(Asc("X")))
            Assert.Equal(CStr(Not fontCache), StoredConfig(p, "v3fontconfig"))
            Assert.True(settingsEnabled)
            Assert.Equal(String.Join("|", Not fontCache, "user defined", "-vo xv", "-nosound"), shown)
        Finally
            p.Run(Sub()
                      For i As Integer = 0 To saved.Length - 1
                          setConfigValueByParam(saved(i), If(kept(i), ""), Nothing, False, False)
                      Next
                  End Sub)
        End Try
    End Sub

    'A colour chosen in Settings > Colors, saved as a theme and chosen again later paints
    'the windows in that colour, and the theme is what the database holds
    <Fact>
    Public Sub SavedThemePaintsTheWindowsInItsColours()
        Dim theme As String = "theme " & Guid.NewGuid.ToString("N").Substring(0, 6)
        'the installed graphics the header backgrounds are made from (nothing here writes them)
        Directory.CreateDirectory(Path.Combine(p.Folder, "graphics"))
        For Each n As String In {"black75", "black50", "black90"}
            Dim f As String = Path.Combine(p.Folder, "graphics", n & ".png")
            If Not File.Exists(f) Then CType(MyMediaViewer.My.Resources.ResourceManager.GetObject(n), Bitmap).Save(f)
        Next
        Dim hdr As String = "2a4d6e"
        AnswerDialogs(Of frmEZFPMessageBox)(p, Sub(m)
                                                   m.txtInput.Text = theme
                                                   m.DialogResult = DialogResult.OK
                                               End Sub, Sub(m) m.DialogResult = DialogResult.OK)
        AnswerDialogs(Of frmSettings)(p, Sub(f)
                                             'the colour picker page reports the choice, which updateProgramColors applies
                                             f.updateProgramColors("cpagehdrbackcolor", hdr, False, False)
                                             ClickOn(f.cbSaveTheme)
                                             f.Close()
                                         End Sub)
        p.Run(Sub() ProgramFixture.Main.displaySettings(7))
        Dim dflt As String = p.Run(Function() New ezfpProgramColors().cPageHdrBackcolor)
        Try
            'another theme, then the saved one again, as picked from the theme list
            p.Run(Sub() loadColorTheme(EZFP_DEFAULT_COLOR_THEME))
            Assert.Equal(LCase(dflt), LCase(StoredConfig(p, "cpagehdrbackcolor")))
            p.Run(Sub() loadColorTheme(theme))
            Dim c As Color = ColorTranslator.FromHtml("#" & hdr)
            Assert.Equal(c.ToArgb, p.Run(Function() ProgramFixture.Main.pnlVidTagsHeader.BackColor.ToArgb))
            Assert.Equal(c.ToArgb, p.Run(Function() Fm.frmSettings.pnlTopBorder.BackColor.ToArgb))
            Assert.Equal(c.ToArgb, p.Run(Function() Fm.VideoSearch.pnlTopBorder.BackColor.ToArgb))
            Assert.True(File.Exists(Path.Combine(p.Folder, "graphics", "bg75.png")))
            Assert.Equal(theme, StoredConfig(p, "ezfpcolortheme"))
            Assert.Equal(hdr, LCase(StoredConfig(p, "cpagehdrbackcolor")))
        Finally
            p.Run(Sub() loadColorTheme(EZFP_DEFAULT_COLOR_THEME))
        End Try
    End Sub

    'A theme border's highlight (calcOpposite, as doPaintBorderPanel paints it) darkens a mid colour
    '(R+G+B 300) and lightens only a dark one, in both the windows' and the border panels' copy
    <Fact>
    Public Sub BorderHighlightDarkensAMidColourAndLightensADarkOne()
        Assert.Equal(Color.FromArgb(60, 60, 60).ToArgb, p.Run(Function() calcHighlightBorder("646464", Nothing, 40, True).ToArgb))
        Assert.Equal(Color.FromArgb(72, 72, 72).ToArgb, p.Run(Function() calcHighlightBorder("202020", Nothing, 40, True).ToArgb))
        Assert.Equal(Color.FromArgb(60, 60, 60).ToArgb, p.Run(Function() New EZFP_BorderPanel().calcHighlightBorder("646464", Nothing, 40, True).ToArgb))
    End Sub

    'A colour picked on the colour page (its "cp:" command) runs the colour change's
    'page updates to their end, past the tag pages' backgrounds (doToggleTagPageBackground, a page script,
    'which shows nothing where no script runs): the settings' folder trees are reloaded, its last step
    <Fact>
    Public Sub PickedColourReloadsTheSettingsFolderTrees()
        Dim tree As WebBrowser = p.Run(Function() Fm.frmSettings.wbSettingsFolderVids)
        p.Run(Sub() ProgramFixture.Main.doBuildFolderWebPage(mediaTypes.settingsmoviefolders))
        Assert.True(LibraryTests.WaitFor(Function() p.Run(Function() tree.Document IsNot Nothing)))
        Dim page As HtmlDocument = p.Run(Function() tree.Document)
        Try
            p.Run(Sub() If Fm.frmSettings.updateProgramColors("clightboxhighlightforecolor", "2a4d6e", False, False) Then Fm.frmSettings.doApplyColors())
            Assert.NotSame(page, p.Run(Function() tree.Document))
        Finally
            p.Run(Sub() loadColorTheme(EZFP_DEFAULT_COLOR_THEME))
        End Try
    End Sub

    'The Colors tab builds its page with the background swatches, a background chosen there is written
    'to graphics/ezfp-background.png, and the colours' CSS is in the plugin folders the build makes
    <Fact>
    Public Sub ColorsTabWritesItsPageSwatchesAndBackground()
        Directory.CreateDirectory(Path.Combine(p.Folder, "graphics"))
        Dim background As String = Path.Combine(p.Folder, "graphics", "ezfp-background.png")
        File.Delete(background)
        Dim before As Integer = p.Run(Function() g_pagebackgrounds.Keys.ToList.IndexOf(g_ezfppagebackground))
        AnswerDialogs(Of frmSettings)(p, Sub(f)
                                             f.doSetBackground(g_pagebackgrounds.Keys.ToList.IndexOf("grid"))
                                             f.Close()
                                         End Sub)
        Try
            p.Run(Sub() ProgramFixture.Main.displaySettingsByValue("Colors"))
            Assert.True(File.Exists(Path.Combine(p.Folder, "temp", "ezfp_colorpicker.html")))
            Assert.True(File.Exists(Path.Combine(p.Folder, "temp", "grid.png")))
            Assert.True(File.Exists(background))
            Assert.NotEmpty(Directory.GetFiles(Path.Combine(p.Folder, "plugins", "fancytree", "skin-eazyflixpix"), "*.css"))
            Assert.NotEmpty(Directory.GetFiles(Path.Combine(p.Folder, "plugins", "slickgrid"), "*.css"))
            Assert.DoesNotContain(Directory.GetFiles(Path.GetDirectoryName(p.Folder)), Function(f) f.Contains("\"))
        Finally
            p.Run(Sub() Fm.frmSettings.doSetBackground(Math.Max(before, 0)))
        End Try
    End Sub

    'The DPI table loads for the DPI in use, and a custom scaling set in Settings picks
    'the table of that DPI at the next start (frmSplash.detectDPI)
    <Fact>
    Public Sub CustomDPIScalingPicksTheTableOfThatDPI()
        Assert.Equal(100.0, p.Run(Function() getDPIElementValue(0, 0, "ng_webzoom")))
        Dim saved As Object() = p.Run(Function() New Object() {EZFP_DPI, EZFPCONTROL_WIDTH, EZFP_WEB_ZOOM, MyMediaViewer.My.Settings.DPIScaling})
        Try
            p.Run(Sub()
                      Fm.frmSettings.chkCustomDPI.Checked = True
                      Fm.frmSettings.nCustomDPIScaling.Value = 150
                  End Sub)
            Assert.Equal("150", p.Run(Function() CStr(MyMediaViewer.My.Settings.DPIScaling)))
            Dim table As EZFP_DPI_SETTINGS = p.Run(Function()
                                                       Using s As New frmSplash
                                                           GetType(frmSplash).GetMethod("detectDPI", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(s, Nothing)
                                                       End Using
                                                       Return New EZFP_DPI_SETTINGS
                                                   End Function)
            Assert.Equal(144.0F, p.Run(Function() EZFP_DPI))
            Assert.Equal(150.0, table.settings(table.getIdxByKey("ng_webzoom")))
        Finally
            p.Run(Sub()
                      Fm.frmSettings.chkCustomDPI.Checked = False
                      EZFP_DPI = CSng(saved(0))
                      EZFPCONTROL_WIDTH = CInt(saved(1))
                      EZFP_WEB_ZOOM = saved(2)
                      MyMediaViewer.My.Settings.DPIScaling = CStr(saved(3))
                  End Sub)
        End Try
    End Sub

    'Sets the start-up password in Settings > Security Password (the dialogs that follow are answered OK/Yes)
    Private Sub applyPassword(oldPwd As String, newPwd As String, confirm As String, dialogs As Integer)
        Dim answer As Action(Of frmEZFPMessageBox) = Sub(m) m.DialogResult = If(m.cbYes.Visible, DialogResult.Yes, DialogResult.OK)
        AnswerDialogs(p, Enumerable.Repeat(answer, dialogs).ToArray)
        p.Run(Sub()
                  Fm.frmSettings.txtOldPassword.Text = oldPwd
                  Fm.frmSettings.txtNewPassword.Text = newPwd
                  Fm.frmSettings.txtConfirmPassword.Text = confirm
                  ClickOn(Fm.frmSettings.cbApplyPassword)
              End Sub)
    End Sub

    'A password set in Settings is stored encrypted; after a restart the login window lets in only
    'that password
    <Fact>
    Public Sub PasswordSetInSettingsIsAskedAtStart()
        applyPassword("", "open sesame", "open sesame", 1)
        Try
            Dim stored As String = StoredConfig(p, "password")
            Assert.NotEqual("open sesame", stored)
            Assert.Equal("open sesame", p.Run(Function() decryptPassword(stored)))
            RestartSettings(p)
            'MainStartup shows frmSecurity when a password is set: a wrong one is refused, the right one lets in
            AnswerDialogs(Of frmEZFPMessageBox)(p, Sub(m) m.DialogResult = DialogResult.OK)
            AnswerDialogs(Of frmSecurity)(p, Sub(f)
                                                 f.txtPWD.Text = "open sesame!"
                                                 ClickOn(f.cbLogin)
                                                 f.txtPWD.Text = "open sesame"
                                                 ClickOn(f.cbLogin)
                                             End Sub)
            Assert.Equal(DialogResult.OK, p.Run(Function() Fm.frmSecurity.ShowDialog()))
            AnswerDialogs(Of frmSecurity)(p, Sub(f) ClickOn(f.cbEnd))
            Assert.Equal(DialogResult.Cancel, p.Run(Function() Fm.frmSecurity.ShowDialog()))
        Finally
            applyPassword("open sesame", "", "", 2)
        End Try
        Assert.Equal("", StoredConfig(p, "password"))
        Assert.Equal("", p.Run(Function() security_pwd))
    End Sub

    'A new password shorter than 5 characters, or one typed differently twice, is refused
    <Fact>
    Public Sub ShortOrUnconfirmedPasswordIsRefused()
        Dim before As String = StoredConfig(p, "password")
        applyPassword("", "abcd", "abcd", 1)
        applyPassword("", "abcdef", "abcdeg", 1)
        Assert.Equal(before, StoredConfig(p, "password"))
        Assert.Equal("", p.Run(Function() security_pwd))
    End Sub

    'Movie Thumbnailer: a copy chosen in the plugin settings is used and stored, and the plugin's own
    'copy (plugins\mtn\mtn.exe) is used again when chosen
    <Fact>
    Public Sub MovieThumbnailerPathChosenInPluginSettingsIsUsed()
        Dim d As String = p.NewFolder("mtn")
        Dim mine As String = Path.Combine(d, "mtn.exe")
        File.Copy(Path.Combine(p.Folder, "plugins", "mtn", "mtn.exe"), mine)
        AnswerDialogs(Of frmPluginSettings)(p, Sub(f)
                                                   f.rbMovieThumbnailerPath2.Checked = True
                                                   f.txtMTNPath.Text = mine
                                                   ClickOn(f.cbClose)
                                               End Sub)
        'Settings > Video Settings > Thumbnail Settings: Movie Thumbnailer; then Settings can be used and closed
        '(Mono enables the windows a dialog disabled only when it closes)
        Dim settingsEnabled As Boolean = False
        AnswerDialogs(Of frmSettings)(p, Sub(f)
                                             ClickOn(f.cbMovieThumbnailer)
                                             settingsEnabled = f.Enabled
                                             'a disabled window would not close
                                             f.Enabled = True
                                             f.Close()
                                         End Sub)
        p.Run(Sub() ProgramFixture.Main.displaySettings(Asc("X")))
        Try
            Assert.True(settingsEnabled)
            Assert.Equal(mine, p.Run(Function() getMTNPath()))
            Assert.Equal(mine, StoredConfig(p, "mtnpath"))
            Assert.Equal("", StoredConfig(p, "useprogrammtnpath"))
            'after a restart the stored path is the one used
            p.Run(Sub() doSetMTNTHPath(""))
            Assert.Equal(mine, p.Run(Function() getMTNPath()))
        Finally
            p.Run(Sub() Fm.frmPluginSettings.rbMovieThumbnailerPath1.Checked = True)
        End Try
        Assert.Equal(p.Run(Function() LocalAppDataFolder & "\plugins\mtn\mtn.exe"), p.Run(Function() getMTNPath()))
        Assert.Equal("X", StoredConfig(p, "useprogrammtnpath"))
    End Sub

    'A saved Custom Movie Thumbnailer copy is shown and used after a start, whose recolouring
    'makes the plugin settings window anew with "Plugin directory" ticked
    <Fact>
    Public Sub MovieThumbnailerPathSavedIsUsedAfterAStart()
        Dim mine As String = Path.Combine(p.NewFolder("mtn"), "mtn.exe")
        File.Copy(Path.Combine(p.Folder, "plugins", "mtn", "mtn.exe"), mine)
        Try
            p.Run(Sub()
                      setConfigValueByParam("mtnpath", mine)
                      setConfigValueByParam("useprogrammtnpath", "")
                      'the last run showed the videos (the start opens on the panel shown last)
                      setConfigValueByParam("ezfppanelview", "0")
                      'as frmSplash starts the program, with the windows made anew
                      bypassUpdateConfig = True
                      Fm.frmSettings.Dispose()
                      Fm.frmPluginSettings.Dispose()
                      MainStartup()
                  End Sub)
            Assert.Equal(mine, p.Run(Function() getMTNPath()))
            Assert.True(p.Run(Function() Fm.frmPluginSettings.rbMovieThumbnailerPath2.Checked AndAlso Fm.frmPluginSettings.txtMTNPath.Text = mine))
        Finally
            p.Run(Sub() Fm.frmPluginSettings.rbMovieThumbnailerPath1.Checked = True)
        End Try
    End Sub

    'Thumbnail Settings: the location "Database" applied and confirmed runs the move, which ends with
    '"Done" and gives the button back its "Update" caption
    <Fact>
    Public Sub ThumbnailLocationDatabaseAppliedEndsAndFreesTheButton()
        Dim kept As RadioButton = p.Run(Function() {Fm.frmSettings.rbThumbDirSame, Fm.frmSettings.rbThumbDirCustom, Fm.frmSettings.rbThumbDirDatabase}.FirstOrDefault(Function(r) r.Checked))
        Dim said As New List(Of String)
        AnswerDialogs(Of frmEZFPMessageBox)(p, Sub(b)
                                                   said.Add(b.lblMessage.Text)
                                                   b.DialogResult = DialogResult.Yes
                                               End Sub,
                                            Sub(b)
                                                said.Add(b.lblMessage.Text)
                                                b.DialogResult = DialogResult.OK
                                            End Sub)
        Try
            p.Run(Sub()
                      Fm.frmSettings.rbThumbDirDatabase.Checked = True
                      ClickOn(Fm.frmSettings.cbApplyThumbLocation)
                  End Sub)
            LibraryTests.WaitFor(Function() said.Count >= 2)
            Assert.Equal(2, said.Count)
            Assert.Contains("to the database", said(0))
            Assert.Equal("Done", said(1))
            Assert.Equal("Update", p.Run(Function() Fm.frmSettings.cbApplyThumbLocation.Text))
        Finally
            p.Run(Sub() CType(If(kept, Fm.frmSettings.rbThumbDirSame), RadioButton).Checked = True)
        End Try
    End Sub

    'About shows the version, a tip page is written with its picture, and the tag usage report
    'counts the library's tags
    <Fact>
    Public Sub AboutTipsAndTagUsageReport()
        p.Run(Sub()
                  Fm.frmAbout.Show(ProgramFixture.Main)
                  Fm.frmAbout.Close()
              End Sub)
        Assert.Contains(p.Run(Function() EZFP_VERSION), File.ReadAllText(Path.Combine(p.Folder, "temp", "about.htm")))
        p.Run(Sub()
                  Fm.frmDidYouKnow.showTips(2, ProgramFixture.Main, True)
                  Fm.frmDidYouKnow.Close()
              End Sub)
        Assert.Contains("context_menu.png", File.ReadAllText(Path.Combine(p.Folder, "temp", "tips.htm")))
        Assert.True(File.Exists(Path.Combine(p.Folder, "temp", "context_menu.png")))

        'a tag with "_", and a second video tagged the same with "x" in its place
        Dim tag As String = "usage_" & Guid.NewGuid.ToString("N").Substring(0, 6)
        Dim id As Integer = p.Run(Function() getNextKeywordId())
        p.Run(Function() ExecSQL("INSERT INTO movies (ID, fullpath, filename) VALUES ({0}, {1}, {2})", 900000 + id, "/usage/", tag & ".mp4"))
        p.Run(Function() ExecSQL("INSERT INTO keyword (ID, keyword, type, remoteID, keytags) VALUES ({0}, {1}, {2}, {3}, {4})", id, tag, CInt(keywordTypeEnum.MOVIE), 900000 + id, """" & tag & """"))
        Dim id2 As Integer = p.Run(Function() getNextKeywordId())
        p.Run(Function() ExecSQL("INSERT INTO movies (ID, fullpath, filename) VALUES ({0}, {1}, {2})", 900000 + id2, "/usage/", tag.Replace("_", "x") & ".mp4"))
        p.Run(Function() ExecSQL("INSERT INTO keyword (ID, keyword, type, remoteID, keytags) VALUES ({0}, {1}, {2}, {3}, {4})", id2, tag.Replace("_", "x"), CInt(keywordTypeEnum.MOVIE), 900000 + id2, """" & tag.Replace("_", "x") & """"))
        Dim report As String = Nothing
        Dim done As New ManualResetEvent(False)
        Try
            p.Run(Sub()
                      Fm.frmUpdateInfo.doInitMe(3, ProgramFixture.Main)
                      AddHandler Fm.frmUpdateInfo.bgwReports.RunWorkerCompleted, Sub(s, e)
                                                                                  report = e.Result.ToString
                                                                                  done.Set()
                                                                              End Sub
                      'the report page's tree asks for the tag usage report
                      Fm.frmUpdateInfo.doInitReportInfo(1)
                  End Sub)
            Assert.True(done.WaitOne(TimeSpan.FromSeconds(30)))
            Assert.True(File.Exists(Path.Combine(p.Folder, "temp", "reports.html")))
            Assert.Matches(tag & "</span></span></td><td class='tagcol' style='text-align:right;'>1</td>", report)
        Finally
            p.Run(Sub()
                      Fm.frmUpdateInfo.Close()
                      ExecSQL("DELETE FROM keyword WHERE ID = {0} OR ID = {1}", id, id2)
                      ExecSQL("DELETE FROM movies WHERE ID = {0} OR ID = {1}", 900000 + id, 900000 + id2)
                  End Sub)
        End Try
    End Sub
End Class
