Imports System.Windows.Forms.VisualStyles
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports MyMediaViewer.My.Resources
Imports System.IO

Public NotInheritable Class frmSplash
    Inherits EZFPExtendedForm
    ''' <summary>Set by -logupdate: LogIt also writes the start-up messages.</summary>
    Public Shared gEZFP_LogUpdate As Boolean = False

    Private Const CS_DROPSHADOW = &H20000
    Private WithEvents BS As New BuildString

    Private Function checkPrevInstance(Optional ByVal showwindow As Boolean = False) As Boolean
        'this function checks if another instance is running and optionally activates it if found
        If PrevInstance(showwindow) Then
            ' The window is hidden before True is returned; callers then exit.
            Me.Visible = False
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub doOpenEZFPWith(ByVal filename As String)

        'user has shift clicked an easyflixpix video and selected open with EazyFlixPix
        'or double clicked a video from explorer. If file does not exist then exit 
        'otherwise check if instance is running. if it is, message it. Then exit otherwise run EZFP

        If Not System.IO.File.Exists(filename) Then
            Application.Exit()
            Return
        End If

        If PrevInstance() Then
            'The application is already running, activate previous
            Dim ezfpHwnd As Integer
            ezfpHwnd = FindWindow(vbNullString, "EazyFlixPix")
            ' If no window with that title is found, the file is not passed on and this copy still
            ' exits.
            If Not ezfpHwnd = 0 Then
                BS.PostString(ezfpHwnd, 1024, 0, "1{43d198654dse23}" & filename)
            End If
            Me.Visible = False
            Application.Exit()
            Return
        End If

        'launch EZFP
        ezfpLaunchVideo = filename
        doInitStartup()

    End Sub

    Private Sub detectDPI()

        '96 DPI is standard for a common screen (100%)

        Try
            Using g As Graphics = Me.CreateGraphics()
                'default
                EZFP_DPI = g.DpiX
                Dim dpiOverride As String = My.Settings.DPIScaling
                If dpiOverride <> "auto" AndAlso dpiOverride <> "" Then
                    Try
                        ' DPIScaling is a percentage: "150" gives 150 / 100 * 96 = 144. A
                        ' non-numeric value makes CInt throw and keeps the device DPI.
                        EZFP_DPI = CInt(My.Settings.DPIScaling) / 100 * 96
                    Catch ex As Exception
                        EZFP_DPI = g.DpiX
                    End Try
                End If
                ' A setting of "0" or a negative number lands here; forcing 96 keeps later scale
                ' factors positive, since a zero factor would ask for a zero-size bitmap.
                If EZFP_DPI <= 0 Then
                    EZFP_DPI = 96 'error trapping
                End If
                '10/3/06 2.9.30 added these constant for controlbox size in titlebar
                EZFPCONTROLBOX_HEIGHT = EZFPManagedContainer.pnlTopBorder.Height
                EZFPCONTROLBOX_WIDTH = EZFPCONTROLBOX_HEIGHT + 18
                ' This scales the current value in place, so every call multiplies it again; Load
                ' calls detectDPI once.
                EZFPCONTROL_WIDTH = CInt(EZFPCONTROL_WIDTH * (EZFP_DPI / 96))
                ' The box is always 18 wider than it is tall, so the height cap is the tighter
                ' one. With height 30, width 48, a scaled value of 40 passes this check but is cut
                ' to 26 below.
                If EZFPCONTROL_WIDTH >= EZFPCONTROLBOX_WIDTH Then EZFPCONTROL_WIDTH = EZFPCONTROLBOX_WIDTH - 4
                If EZFPCONTROL_WIDTH >= EZFPCONTROLBOX_HEIGHT Then EZFPCONTROL_WIDTH = EZFPCONTROLBOX_HEIGHT - 4

                'zoom feature
                EZFP_WEB_ZOOM = getDPIElementValue(10, 100, "")

            End Using
        Catch ex As Exception
        End Try

    End Sub

    Private Function validateEZFPFileSystem() As Boolean

        Dim rc As Boolean = True
        Dim requiredFiles As String = "PriveVan.exe;EZFPUtility.exe;sqlceca40.dll"
        Dim arr As String() = Split(requiredFiles, ";")
        For Each s As String In arr
            ' Files are looked up in the program folder; the first missing one stops the loop and
            ' fails the check.
            If Not File.Exists(Path.Combine(Application.StartupPath(), s)) Then
                rc = False
                Exit For
            End If
        Next
        Return rc

    End Function

    Private Sub frmSplash_Load(sender As Object, e As EventArgs) Handles Me.Load

        If Not validateEZFPFileSystem() Then
            MsgBox("Unable to start EazyFlixPix" & vbCrLf & vbCrLf & "Missing required files!", MsgBoxStyle.Critical)
            Application.Exit()
            Return
        End If

        LocalAppDataFolder = Application.StartupPath()
        ' The subfolder paths below append "\..." directly, so the base goes through removeSlash
        ' first.
        LocalAppDataFolder = removeSlash(LocalAppDataFolder)
        LocalAppTagImageFolder = LocalAppDataFolder & "\tag_images"
        LocalAppDataTempFolder = LocalAppDataFolder & "\temp"
        LocalAppScenesFolder = LocalAppDataFolder & "\cache\video_scenes"

        Try

            detectDPI()
            setMyBackgroundImage()

            'lets delete any temp files that might be hanging around for whatever reason
            KillFiles(LocalAppDataTempFolder & "\*.*", False)

            EZFP_THUMBNAIL_PLACEHOLDER_LOCAL = LocalAppDataFolder & "\graphics\video_placeholder.jpg"
            EZFP_THUMBNAIL_PLACEHOLDER_SMALL_LOCAL = LocalAppDataFolder & "\graphics\video_placeholder_small.jpg"
            EZFP_THUMBNAIL_NONE_LOCAL = LocalAppDataFolder & "\graphics\nothumbnail.jpg"
            EZFP_THUMBNAIL_MP3_LOCAL = LocalAppDataFolder & "\graphics\mp3.png"

            Application.EnableVisualStyles()

            'startup
            APP_IS_RUNNING = True
            doSetupCustomFonts()
            bypassUpdateConfig = True 'always bypass updating config files at startup

            doSetupLanbeTiaFont()
            doInitMySettings() 'initialized upcoming here so we can avoid DB dependency

            If Not Directory.Exists(LocalAppTagImageFolder) Then
                Directory.CreateDirectory(LocalAppTagImageFolder)
            End If

            If Not Directory.Exists(LocalAppDataTempFolder) Then
                Directory.CreateDirectory(LocalAppDataTempFolder)
            End If

            If My.Application.CommandLineArgs.Count = 0 Then

                doInitStartup()

            Else

                ' Only the first argument selects the mode, compared in lower case. Anything not
                ' listed falls to Case Else and is treated as a file path.
                Select Case My.Application.CommandLineArgs(0).ToLower

                    Case "-logupdate" 'startup logging
                        gEZFP_LogUpdate = True
                        doInitStartup()

                    Case "-open" 'open with EZFP - launch EZFP and play the requested video
                        ' With any other argument count, no startup is started and the application exits.
                        If My.Application.CommandLineArgs.Count = 2 Then
                            doOpenEZFPWith(My.Application.CommandLineArgs(1))
                        Else
                            Application.Exit()
                        End If

                    Case "-restart" 'startup diagnostics
                        gEZFP_AllowNewInstance = True
                        doInitStartup()

                    Case "-database" 'split

                        ' bypassDBCommand suppresses -database for one launch only; it is reset to
                        ' False at the end of Load.
                        If My.Settings.bypassDBCommand = False Then

                            If My.Application.CommandLineArgs.Count > 1 Then

                                'user clicks on user DB icon ... registrar executea this file and passes custom command line argumetn for database
                                Try
                                    Dim userDB As String = My.Application.CommandLineArgs(1)

                                    'clean up file path in case user accidentally input the asolute path or even /database.sdf as the value
                                    userDB = userDB.Replace("\", "").Replace("/", "").Replace(".sdf", "") & ".sdf"

                                    Dim bDBExists As Boolean = False
                                    ' The name is matched case-insensitively against
                                    ' g_ezfpDatabases keys; an unknown name leaves the saved
                                    ' default unchanged.
                                    If g_ezfpDatabases.Count > 0 Then
                                        For Each g As String In g_ezfpDatabases.Keys
                                            If LCase(g).Equals(LCase(userDB)) Then
                                                bDBExists = True
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    If bDBExists Then
                                        My.Settings.defaultUserDatabase = userDB
                                        My.Settings.Save()
                                    End If

                                Catch ex As Exception
                                    Debug.Print("ERR:FRMMAIN_load() error setting default DB :: " & ex.ToString)
                                End Try
                            End If
                        End If

                        doInitStartup()

                    Case "-nozoom" 'disbable frmZoom for windows 10 weird behavior
                        gEZFP_NoZoom = True
                        doInitStartup()

                    Case "-trace" 'debug mode
                        doInitStartup()

                    Case "-jserrors"
                        doInitStartup()

                    Case "-resetgrid"
                        doInitStartup()

                    Case "-ieversion" 'check IE version
                        doInitStartup()

                    Case "-forcerefresh"
                        gEZFP_ForceRefreshEnabled = True
                        doInitStartup()

                    Case "-scripterrors"
                        doInitStartup()

                    Case "-debugreporterrors"
                        gEZFP_StackOverflowEnabled = True
                        doInitStartup()

                    Case "-testjqerror"
                        gEZFP_TestJQErrorEnabled = True
                        doInitStartup()

                    Case "-dbfixes"
                        doInitStartup()

                    Case "-nobackgroundcheck"
                        gEZFP_NoBackgroundCheck = True
                        doInitStartup()

                    Case "-ezfpbrowser"
                        doInitStartup()

                    Case "-slideshow" 'starts the slideshow screensaver
                        MsgBox("Screensaver functionality has been removed from EazyFlixPix")
                        Application.Exit()

                    Case "-usermenu"
                        bEZFPAllowMenuCustomize = True
                        doInitStartup()

                    Case "-defaultposition" 'bypass saved locaiton of main / web window to default
                        bEZFPUseDefaultPositions = True
                        doInitStartup()

                    Case Else
                        doOpenEZFPWith(My.Application.CommandLineArgs(0))

                End Select
            End If

        Catch ex As System.Configuration.ConfigurationException

            'specially trapping these type exceptions because if the user settings become corrupt
            'windows will not let the applicaiton run because it will normally throw an exception in break mode
            '10/8/06 2.9.34.11 fixed process lock-up when XML user settigns file is corrupt and tlls startup till file is deleted

            'user settings are loaded when frmMain gets loaded, so reference it.
            ' The corrupt file's path is carried by the inner exception, not the outer one.
            Dim exceptionInfo As System.Configuration.ConfigurationException = CType(ex.InnerException, System.Configuration.ConfigurationException)
            Dim sBadConfigFile As String = exceptionInfo.Filename

            If MessageBox.Show("EazyFlixPix has detected that your user settings file has become corrupted. This may be due to a crash or improper exiting of the program. EazyFlixPix must reset your user settings in order to continue." & Environment.NewLine & Environment.NewLine & _
                "Click Yes to reset your user settings." & Environment.NewLine & Environment.NewLine & _
                "Click No if you wish to attempt manual repair or to rescue information before proceeding.", "Corrupt user settings", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
                ' Only Yes deletes the file; No exits and leaves it in place for manual repair.
                If File.Exists(sBadConfigFile) Then
                    File.Delete(sBadConfigFile)
                End If
                MessageBox.Show("Corrupt user settings file has been deleted. Please restart.", "Corrupt user settings", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Application.Exit()
            Return

        Catch ex As Exception

            MsgBox(ex.ToString)
            Application.Exit()

        End Try

        ' Application.Exit does not leave this method, so this reset also runs after the exit and
        ' error paths above, except the corrupt settings path, which returns.
        If My.Settings.bypassDBCommand Then
            My.Settings.bypassDBCommand = False
            My.Settings.Save()
        End If

    End Sub

    Private Sub doInitStartup()

        Dim msg As String
        'encase the instance just closed, sleep for a sec to give the registrar time to dispose completly
        If PrevInstance() Then
            ' A running instance found here gets 8 seconds to close before the check below, which
            ' exits this copy if it is still there.
            Sleep(8000)
        End If

        ' Passing True activates the existing window before this copy exits.
        If checkPrevInstance(True) Then
            'exit or be safe
            Me.Visible = False
            Application.Exit()
            Return
        End If

        msg = "Starting App: " & EZFP_VERSION
        LogIt(msg, True, True)

        msg = "Screen Resolution: " & Screen.FromControl(Me).Bounds.Width & " x " & Screen.FromControl(Me).Bounds.Height
        LogIt(msg, False, True)

        frmMain.Main_Startup() '2.9.41 let's start loading the main window immediatly then show the web control
        ' The timer interval is 1000 ms, so MainStartup runs about a second after Main_Startup.
        Timer1.Enabled = True

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'allow for a little time if possible and set this false 9/15/06 2.9.16
        Timer1.Enabled = False
        MainStartup()
        ' The splash is hidden, not closed.
        Me.Hide()
    End Sub

    Private Sub setMyBackgroundImage()

        'dynamically resize our background image...adapt the high-resolution jpg to match DPI (windows zoom increments)

        If EZFP_DPI <> 96 Then

            Dim splashHeight As Integer = 192
            ' The 200 resource is scaled relative to 192 DPI (2 x 96). At 144 DPI the factor is
            ' 0.75, so each source dimension shrinks to three quarters; at 96 DPI this branch is
            ' skipped and the designer image stays.
            Dim NEW_SCALE_FACTOR As Double = EZFP_DPI / splashHeight
            ' The Double products are narrowed to Integer by implicit conversion when building the
            ' rectangle.
            Dim boxSize = New Rectangle(0, 0, My.Resources.EazyFlixPix_Splash_200.Width * NEW_SCALE_FACTOR, My.Resources.EazyFlixPix_Splash_200.Height * NEW_SCALE_FACTOR)

            Using finalImage As New Bitmap(boxSize.Width, boxSize.Height)
                Using g As Graphics = Graphics.FromImage(finalImage)
                    g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                    g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    g.DrawImage(My.Resources.EazyFlixPix_Splash_200, boxSize, New Rectangle(0, 0, My.Resources.EazyFlixPix_Splash_200.Width, My.Resources.EazyFlixPix_Splash_200.Height), GraphicsUnit.Pixel)
                    ' finalImage is disposed when its Using block ends, so the panel gets a clone;
                    ' assigning finalImage itself would leave the panel holding a disposed bitmap.
                    pnlTopSplash.BackgroundImage = CType(finalImage.Clone(), Image)
                End Using
            End Using

        End If

    End Sub

    Public Sub updateStatus(ByVal msg As String, Optional ByVal msg2 As String = "", Optional bypassEllipses As Boolean = False)

        ' msg2 of only spaces counts as empty. In two-line mode msg goes to the upper label,
        ' lblStatus2, and msg2 to the lower one; in one-line mode the upper label is cleared.
        If msg2.Trim.Length > 0 Then

            'adding ...'s
            If Not bypassEllipses Then
                ' "Loading" becomes "Loading...", while text already ending in "..." is left as
                ' is.
                If Not msg.EndsWith("...") Then
                    msg &= "..."
                End If
                If Not msg2.EndsWith("...") Then
                    msg2 &= "..."
                End If
            End If

            lblStatus2.Text = msg
            ' Refresh repaints at once, so the text shows even while the UI thread is busy with
            ' startup work.
            lblStatus2.Refresh()
            lblStatus.Text = msg2
            lblStatus.Refresh()

        Else

            lblStatus2.Text = ""
            lblStatus2.Refresh()

            If Not bypassEllipses Then
                If Not msg.EndsWith("...") Then
                    msg &= "..."
                End If
            End If

            lblStatus.Text = msg
            lblStatus.Refresh()

        End If

        Me.Refresh()

    End Sub

    Private Sub ApplicationTitle_Click(sender As Object, e As EventArgs)
        closeAbout()
    End Sub

    Private Sub lblStatus_Click(sender As Object, e As EventArgs)
        closeAbout()
    End Sub

    Private Sub Version_Click(sender As Object, e As EventArgs)
        closeAbout()
    End Sub

    Private Sub Copyright_Click(sender As Object, e As EventArgs)
        closeAbout()
    End Sub

    Private Sub closeAbout()
        ' lblStatus is visible from the designer on, so clicks do nothing while loading status is
        ' shown.
        If Not lblStatus.Visible Then
            Me.Visible = False
        End If
    End Sub

    Private Sub MainLayoutPanel_Click(sender As Object, e As EventArgs)
        closeAbout()
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs)
        closeAbout()
    End Sub

    Private Sub linkLanbeTia_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)

        Dim lanbetiaHyperLink As String = "https://www.product-site.example"
        doLaunchHyperlink(lanbetiaHyperLink)

    End Sub

    Private Sub pnlTopSplash_Paint(sender As Object, e As PaintEventArgs) Handles pnlTopSplash.Paint

        ' Two 1-pixel lines on the panel's bottom rows: the lighter one on the last row, the
        ' darker one just above it.
        Using pn As New Pen(ColorTranslator.FromHtml("#213245"))
            e.Graphics.DrawLine(pn, New Point(0, pnlTopSplash.Height - 1), New Point(pnlTopSplash.Width, pnlTopSplash.Height - 1))
        End Using

        Using pn2 As New Pen(ColorTranslator.FromHtml("#090d12"))
            e.Graphics.DrawLine(pn2, New Point(0, pnlTopSplash.Height - 2), New Point(pnlTopSplash.Width, pnlTopSplash.Height - 2))
        End Using

    End Sub

    Private Sub doSetupLanbeTiaFont()

        lblVersion.Text = EZFP_VERSION & If(EZFP_IS_BETA = True, " Beta", "")

    End Sub

End Class
