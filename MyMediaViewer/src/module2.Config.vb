Imports System.Data.EntityClient
Imports System.Data.SqlServerCe
Imports System.IO

''' <summary>
''' Program options. They live in the configsettings table (parameter, value1) of the database in
''' use; window and start-up options that must be known before a database is open are in
''' My.Settings.
''' </summary>
Partial Module module2

#Region "Variables"

    ''' <summary>
    ''' Set while controls are filled from the configuration (always at start-up, frmSplash). The
    ''' change handlers then save nothing, and setConfigValueByParam keeps the values it is asked to
    ''' hold in memory (see there).
    ''' </summary>
    Public bypassUpdateConfig As Boolean = False

    ''' <summary>
    ''' Values set by setConfigValueByParam while bypassUpdateConfig was on: read back by
    ''' getConfigValueByParam for the rest of the session, but not written to the database.
    ''' </summary>
    Private g_configMemoryValues As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>Sort key and direction of a media list ("key:asc" in the config, e.g. "name:True").</summary>
    Public Structure mediaSort
        Public key As String
        Public asc As Boolean
    End Structure

    Public g_imagesort As mediaSort = New mediaSort With {.key = "id", .asc = False}
    ''' <summary>Sort of a single picture folder; starts as a copy of g_imagesort.</summary>
    Public g_imagecustomsort As mediaSort = New mediaSort With {.key = "id", .asc = False}
    Public g_imagefoldersort As mediaSort = New mediaSort With {.key = "path", .asc = True}
    Public g_videofoldersort As mediaSort = New mediaSort With {.key = "path", .asc = True}
    Public g_videoplaylistsort As mediaSort = New mediaSort With {.key = "position", .asc = True}
    ''' <summary>Video sort: a movies column and "ASC" or "DESC".</summary>
    Public mSortKey As String = "addeddate"
    Public mSortDir As String = "DESC"
    ''' <summary>Video sort of a single folder.</summary>
    Public videoFolderSortKey As String = "addeddate"
    Public videoFolderSortDir As String = "DESC"

    Public Const EZFP_TAGCATEGORY_PRESETS_ORIG As String = "Configure presets,-,Preset: Actors,Preset: Actresses,Preset: Adult,Preset: Genre"
    ''' <summary>
    ''' Entries of the tag category preset menu, comma-separated: "-" is a separator, "Preset: x"
    ''' imports preset x.
    ''' </summary>
    Public EZFP_TAGCATEGORY_PRESETS As String = EZFP_TAGCATEGORY_PRESETS_ORIG

    ''' <summary>Encrypted password asked for at start-up (config "password"); empty for none.</summary>
    Public security_pwd As String = ""
    Public EZFP_DELETE_TO_RECYCLE_BIN As Boolean = True
    Public EZFP_IMAGE_THUMBNAIL_SEPARATE_PROCESS As Boolean = True
    Public EZFP_IMAGE_MEMORY_FLUSH As Boolean = True
    Public EZFP_USEOLDASCIICHARACTERLOGIC As Boolean = False
    Public enableTagImages As Boolean = True
    Public g_chkBypassRememberFolderSort As Boolean = False
    ''' <summary>Navigation history items kept (0 = unlimited).</summary>
    Public g_NavigationHistoryStore As Integer = 20
    Public g_RefreshGeneratesThumbnails As Boolean = False
    Public g_UnhideMediaFiles As Boolean = False
    Public g_UseOldImageMetadataProcess As Boolean = False
    ''' <summary>Application log (applog.txt) on.</summary>
    Public gEZFP_WriteAppLog As Boolean = False
    ''' <summary>Set while the new user wizard imports the first folders.</summary>
    Public g_isWizardImport As Boolean = False
    ''' <summary>Tab frmSettings opens on: a tab index or Asc of a letter code (see frmSettings_Load).</summary>
    Public settingsTab As Integer = 0
    Public g_videoScreenshotsConfig As New videoScreenshotsConfig

    ''' <summary>
    ''' Windows whose state and bounds are remembered (views of updateMyView, loadMyFormSettings and
    ''' saveFormPositions), by form name.
    ''' </summary>
    Private ReadOnly myViewFormNames() As String = {"frmMain", "frmSettings", "frmMediaInfo", "VideoSearch", "frmClipCreator", "frmEditCast", "frmEZFPProcessFiles", "frmParseFilenameToTags"}

#End Region

#Region "Config values"

    ''' <summary>
    ''' Value of a configsettings row, or "" when there is none (or no database is open). A value
    ''' held in memory by setConfigValueByParam comes first.
    ''' </summary>
    Public Function getConfigValueByParam(ByVal param As String) As String
        Dim value As String = ""
        SyncLock g_configMemoryValues
            If g_configMemoryValues.TryGetValue(param, value) Then Return value
        End SyncLock
        value = ""
        Try
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                Using cmd As New SqlCeCommand("SELECT value1 FROM configsettings WHERE parameter = @0", conn)
                    cmd.Parameters.AddWithValue("@0", param)
                    Dim r As Object = cmd.ExecuteScalar()
                    If Not IsNothing(r) AndAlso Not IsDBNull(r) Then value = CStr(r)
                End Using
            End Using
        Catch ex As Exception
            value = ""
        End Try
        Return value
    End Function

    ''' <summary>The value as a number, or dflt when it is empty or not numeric.</summary>
    Public Function getConfigValueIntByParam(ByVal param As String, ByVal dflt As Integer) As Integer
        Dim v As String = getConfigValueByParam(param)
        If IsNumeric(v) Then
            Try
                Return CInt(v)
            Catch ex As Exception
            End Try
        End If
        Return dflt
    End Function

    ''' <summary>
    ''' True for a value stored from a Boolean ("True") or as a flag ("X", "Y", a number other than
    ''' 0); dflt when the value is empty.
    ''' </summary>
    Public Function getConfigValueBooleanByParam(ByVal param As String, Optional ByVal dflt As Boolean = False) As Boolean
        Dim v As String = getConfigValueByParam(param).Trim
        If v = "" Then Return dflt
        Dim b As Boolean
        If Boolean.TryParse(v, b) Then Return b
        If IsNumeric(v) Then Return CDbl(v) <> 0
        Return v.ToUpper = "X" OrElse v.ToUpper = "Y"
    End Function

    ''' <summary>
    ''' Stores a value under param (the row is updated, or added when missing). dbx: a context
    ''' other than db whose database is written instead.
    ''' While bypassUpdateConfig is on (controls being filled from the configuration, whose change
    ''' handlers save unguarded) nothing is written unless forceWrite is set: a call with
    ''' keepInMemoryOnBypass keeps the value in memory for this session, every other call is
    ''' dropped, so a control's designer value or default never overwrites the stored setting.
    ''' </summary>
    Public Sub setConfigValueByParam(ByVal param As String, Optional ByVal value As String = "", Optional ByVal dbx As mmvdbEntities = Nothing, Optional ByVal keepInMemoryOnBypass As Boolean = False, Optional ByVal forceWrite As Boolean = False)
        If IsNothing(value) Then value = ""
        If bypassUpdateConfig AndAlso Not forceWrite Then
            If keepInMemoryOnBypass Then
                SyncLock g_configMemoryValues
                    g_configMemoryValues(param) = value
                End SyncLock
            End If
            Exit Sub
        End If

        SyncLock g_configMemoryValues
            g_configMemoryValues.Remove(param)
        End SyncLock
        Try
            Using conn As New SqlCeConnection(getConfigConnectionString(dbx))
                conn.Open()
                If execSQLOnConnection("UPDATE configsettings SET value1 = @0 WHERE parameter = @1", conn, value, param) = 0 Then
                    execSQLOnConnection("INSERT INTO configsettings (parameter, value1) VALUES (@0, @1)", conn, param, value)
                End If
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Removes the row of param (and a value held in memory).</summary>
    Public Sub deleteConfigValueByParam(ByVal param As String, Optional ByVal dbx As mmvdbEntities = Nothing)
        SyncLock g_configMemoryValues
            g_configMemoryValues.Remove(param)
        End SyncLock
        Try
            Using conn As New SqlCeConnection(getConfigConnectionString(dbx))
                conn.Open()
                execSQLOnConnection("DELETE FROM configsettings WHERE parameter = @0", conn, param)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Function getConfigConnectionString(ByVal dbx As mmvdbEntities) As String
        If IsNothing(dbx) Then Return getDBConnectionString()
        Return CType(dbx.Connection, EntityConnection).StoreConnection.ConnectionString
    End Function

#End Region

#Region "Start-up"

    ''' <summary>
    ''' Start-up work that needs no open database: the list of databases (for -database and the
    ''' database prompt) and a fresh performance log when "Always create new log" is set.
    ''' </summary>
    Public Sub doInitMySettings()
        doInitDatabases()
        If My.Settings.PerformanceLog AndAlso My.Settings.PerformanceLogNew Then
            KillFiles(frmSettings.PerformanceLogFile, False)
        End If
    End Sub

    ''' <summary>
    ''' Puts the options configuration() reads back to their defaults, so a setting without a row
    ''' keeps its default. bypassSorts keeps the current sorts, bypassFlags the current option
    ''' flags. The application log switch is not one of the rows configuration() reads, so it is
    ''' loaded here.
    ''' </summary>
    Public Sub doInitProgramState(ByVal bypassSorts As Boolean, ByVal bypassFlags As Boolean)
        If Not bypassSorts Then
            g_imagesort.key = "id"
            g_imagesort.asc = False
            g_imagecustomsort = g_imagesort
            g_imagefoldersort.key = "path"
            g_imagefoldersort.asc = True
            g_videofoldersort.key = "path"
            g_videofoldersort.asc = True
            g_videoplaylistsort.key = "position"
            g_videoplaylistsort.asc = True
            mSortKey = "addeddate"
            mSortDir = "DESC"
            videoFolderSortKey = mSortKey
            videoFolderSortDir = mSortDir
        End If

        If Not bypassFlags Then
            EZFP_DELETE_TO_RECYCLE_BIN = True
            EZFP_TAGCATEGORY_PRESETS = EZFP_TAGCATEGORY_PRESETS_ORIG
            EZFP_IMAGE_THUMBNAIL_SEPARATE_PROCESS = True
            EZFP_IMAGE_MEMORY_FLUSH = True
            EZFP_USEOLDASCIICHARACTERLOGIC = False
            enableTagImages = True
            g_chkBypassRememberFolderSort = False
            g_NavigationHistoryStore = 20
            g_RefreshGeneratesThumbnails = False
            g_UnhideMediaFiles = False
            g_UseOldImageMetadataProcess = False
            frmSettings.chkAppLog.Checked = getConfigValueBooleanByParam("applog")
            gEZFP_WriteAppLog = frmSettings.chkAppLog.Checked
        End If
    End Sub

#End Region

#Region "Sorting"

    ''' <summary>
    ''' Sort stored for a folder (table foldersort). Without one, or with "Bypass custom folder
    ''' sort" set, the general sort of the media type applies.
    ''' </summary>
    Public Function getMediaFolderSortParams(ByVal path As String, ByVal mtype As Integer) As mediaSort
        Dim mSorting As mediaSort
        If mtype = mediaTypes.picture Then
            mSorting = g_imagesort
        Else
            mSorting.key = mSortKey
            mSorting.asc = mSortDir.Equals("ASC")
        End If
        If g_chkBypassRememberFolderSort Then Return mSorting

        Try
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                Using cmd As New SqlCeCommand("SELECT sortkey, sortasc FROM foldersort WHERE fullpath = @0 AND mediatype = @1", conn)
                    cmd.Parameters.AddWithValue("@0", safeSubstring(path, 0, 255))
                    cmd.Parameters.AddWithValue("@1", mtype)
                    Using dr As SqlCeDataReader = cmd.ExecuteReader()
                        If dr.Read AndAlso Not IsDBNull(dr.Item("sortkey")) AndAlso CStr(dr.Item("sortkey")) <> "" Then
                            mSorting.key = CStr(dr.Item("sortkey"))
                            mSorting.asc = Not IsDBNull(dr.Item("sortasc")) AndAlso CInt(dr.Item("sortasc")) = 1
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
        End Try
        Return mSorting
    End Function

    ''' <summary>ORDER BY clause of the video lists: the folder's sort in a single folder, else the general one.</summary>
    Public Function getVideoSortParams() As String
        Dim sKey As String = mSortKey
        Dim sDir As String = mSortDir
        If isValidSingleVideoFolder() Then
            sKey = videoFolderSortKey
            sDir = videoFolderSortDir
        End If
        If String.IsNullOrEmpty(sKey) Then sKey = "addeddate"
        Return " ORDER BY " & sKey & " " & If(sDir = "ASC", "ASC", "DESC")
    End Function

#End Region

#Region "Window positions"

    ''' <summary>The window of a view (index into myViewFormNames) other than the main window.</summary>
    Private Function getMyViewForm(ByVal view As Integer) As Form
        Select Case view
            Case 1 : Return frmSettings
            Case 2 : Return frmMediaInfo
            Case 3 : Return VideoSearch
            Case 4 : Return frmClipCreator
            Case 5 : Return frmEditCast
            Case 6 : Return frmEZFPProcessFiles
            Case 7 : Return frmParseFilenameToTags
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Sets the window state (FormWindowState, minimized counts as normal) and bounds of a view. A
    ''' width or height of 0 keeps the window's own size and centres it; bounds off every screen
    ''' are pulled back onto the primary one. The main window (view 0) is never truly maximized:
    ''' maximized means it fills the working area without borders (hasMainContainer off), normal
    ''' means a window with the container bounds of initFormProps.
    ''' </summary>
    Public Sub updateMyView(ByVal view As Integer, ByVal state As Integer, ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer)
        If view = 0 Then
            hasMainContainer = (state <> FormWindowState.Maximized)
            Exit Sub
        End If
        Try
            Dim frm As Form = getMyViewForm(view)
            If IsNothing(frm) Then Exit Sub
            If width > 0 AndAlso height > 0 Then
                Dim r As New Rectangle(left, top, width, height)
                If Not isRectangleOnAScreen(r) Then ensureFormOnScreen(r, frm, Screen.PrimaryScreen.WorkingArea)
                frm.StartPosition = FormStartPosition.Manual
                frm.Bounds = r
            Else
                frm.StartPosition = FormStartPosition.CenterScreen
            End If
            frm.WindowState = If(state = FormWindowState.Maximized, FormWindowState.Maximized, FormWindowState.Normal)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies the saved window of a view ("formview" + view: state:left:top:width:height), or its
    ''' default (the main window maximized, the others centred) when none is saved.
    ''' </summary>
    Public Sub loadMyFormSettings(ByVal view As Integer)
        Dim v() As String = Split(getConfigValueByParam("formview" & view), ":")
        If v.Length = 5 AndAlso v.All(Function(s) IsNumeric(s)) Then
            updateMyView(view, CInt(v(0)), CInt(v(1)), CInt(v(2)), CInt(v(3)), CInt(v(4)))
        Else
            updateMyView(view, If(view = 0, FormWindowState.Maximized, FormWindowState.Normal), 0, 0, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Saves state and normal bounds of every open view window when "Remember window positions"
    ''' is set; a minimized window keeps what was saved before. For the main window only the state
    ''' is kept here, its bounds are the container settings (saveFormProps).
    ''' </summary>
    Public Sub saveFormPositions()
        If Not frmSettings.chkSaveFormSettings.Checked Then Exit Sub
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
            Dim view As Integer = Array.IndexOf(myViewFormNames, frm.Name)
            If view = 0 Then
                setConfigValueByParam("formview0", If(hasMainContainer, CInt(FormWindowState.Normal), CInt(FormWindowState.Maximized)) & ":0:0:0:0", Nothing, False, False)
                If hasMainContainer AndAlso frm.WindowState = FormWindowState.Normal Then frmMain.saveFormProps()
            ElseIf view > 0 AndAlso frm.WindowState <> FormWindowState.Minimized Then
                Dim r As Rectangle = If(frm.WindowState = FormWindowState.Normal, frm.Bounds, frm.RestoreBounds)
                setConfigValueByParam("formview" & view, CInt(frm.WindowState) & ":" & r.Left & ":" & r.Top & ":" & r.Width & ":" & r.Height, Nothing, False, False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Window settings fix: saved windows that are minimized or off every screen, and a main
    ''' window container off every screen, are deleted and the windows get their defaults.
    ''' </summary>
    Public Sub doInvalidFormSettingsFix()
        For view As Integer = 0 To myViewFormNames.Length - 1
            Dim sValue As String = getConfigValueByParam("formview" & view)
            If sValue <> "" Then
                Dim v() As String = Split(sValue, ":")
                Dim bValid As Boolean = v.Length = 5 AndAlso v.All(Function(s) IsNumeric(s))
                If bValid Then bValid = CInt(v(0)) <> FormWindowState.Minimized
                If bValid AndAlso view > 0 AndAlso CInt(v(3)) > 0 Then
                    bValid = CInt(v(4)) > 0 AndAlso isRectangleOnAScreen(New Rectangle(CInt(v(1)), CInt(v(2)), CInt(v(3)), CInt(v(4))))
                End If
                If Not bValid Then
                    deleteConfigValueByParam("formview" & view, Nothing)
                    loadMyFormSettings(view)
                End If
            End If
        Next

        Dim c() As String = {getConfigValueByParam("containerleft"), getConfigValueByParam("containertop"), getConfigValueByParam("containerwidth"), getConfigValueByParam("containerheight")}
        If c.Any(Function(s) s <> "") Then
            If Not (c.All(Function(s) IsNumeric(s)) AndAlso CInt(c(2)) > 0 AndAlso CInt(c(3)) > 0 AndAlso isRectangleOnAScreen(New Rectangle(CInt(c(0)), CInt(c(1)), CInt(c(2)), CInt(c(3))))) Then
                For Each p As String In {"containerleft", "containertop", "containerwidth", "containerheight"}
                    deleteConfigValueByParam(p, Nothing)
                Next
                If hasMainContainer Then frmMain.initFormProps()
            End If
        End If
    End Sub

    Private Function isRectangleOnAScreen(ByVal r As Rectangle) As Boolean
        For Each s As Screen In Screen.AllScreens
            If s.WorkingArea.IntersectsWith(r) Then Return True
        Next
        Return False
    End Function

#End Region

#Region "First time user"

    ''' <summary>
    ''' Step of the new user wizard for videos (0) or pictures (1): "1" at the start, "2" while
    ''' adding the first folder, "3" once done.
    ''' </summary>
    Public Function getFirstTimeUserParam(Optional ByVal typ As Integer = 0) As String
        Dim v As String = getConfigValueByParam("firsttimeuser" & typ)
        If v = "" Then v = "1"
        Return v
    End Function

    Public Sub setFirstTimeUserParam(ByVal typ As Integer, ByVal value As String)
        setConfigValueByParam("firsttimeuser" & typ, value, Nothing, False, False)
    End Sub

#End Region

#Region "Password"

    ''' <summary>The start-up password as stored in the config (encrypted as module1 encrypts database strings).</summary>
    Public Function encryptPassword(ByVal pwd As String) As String
        Return eDFT56rfgGbgITY3rwswdWq21(pwd)
    End Function

    ''' <summary>
    ''' The stored start-up password in plain text. Passwords saved before "obfpassword" was set
    ''' are stored unencrypted. A value that cannot be decrypted gives "".
    ''' </summary>
    Public Function decryptPassword(ByVal pwd As String) As String
        If String.IsNullOrEmpty(pwd) Then Return ""
        If getConfigValueByParam("obfpassword") <> "X" Then Return pwd
        Try
            Return dGbgDFT56rfgwdWq21ITY3rws(pwd)
        Catch ex As Exception
            Return ""
        End Try
    End Function

#End Region

#Region "Logs and folders"

    ''' <summary>
    ''' Appends a line to applog.txt in the program folder when the application log is on; start-up
    ''' messages (isStartup) also when started with -logupdate. newSection puts an empty line
    ''' before it.
    ''' </summary>
    Public Sub LogIt(ByVal msg As String, ByVal newSection As Boolean, ByVal isStartup As Boolean)
        If Not gEZFP_WriteAppLog AndAlso Not (isStartup AndAlso frmSplash.gEZFP_LogUpdate) Then Exit Sub
        QuickWriteFile(LocalAppDataFolder & "\applog.txt", If(newSection, vbCrLf, "") & Now.ToString & vbTab & msg, True, False)
    End Sub

    ''' <summary>
    ''' Performance log (My.Settings.PerformanceLog): writes the time since the previous call and
    ''' the calling method when that time is at least PerformanceLogTime seconds, or always with
    ''' forceLog.
    ''' </summary>
    Public Sub doAddToPerformanceLog(ByVal msg As String, ByVal forceLog As Boolean)
        Static sw As Stopwatch = Nothing
        If Not My.Settings.PerformanceLog Then Exit Sub
        Try
            If IsNothing(sw) Then
                sw = Stopwatch.StartNew()
                QuickWriteFile(frmSettings.PerformanceLogFile, vbCrLf & Now.ToString & vbTab & "EazyFlixPix " & EZFP_VERSION, True, False)
            End If
            Dim secs As Double = sw.Elapsed.TotalSeconds
            sw.Restart()
            If forceLog OrElse secs >= My.Settings.PerformanceLogTime Then
                Dim caller As String = New StackTrace().GetFrame(1).GetMethod().Name
                QuickWriteFile(frmSettings.PerformanceLogFile, Now.ToString & vbTab & secs.ToString("0.000") & "s" & vbTab & caller & vbTab & msg, True, False)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Folder for video screenshots when none (or a missing one) is set: My Pictures, else My Documents, else the program folder.</summary>
    Public Function doGetDefaultVideoSnapshotFolder() As String
        For Each f As Environment.SpecialFolder In {Environment.SpecialFolder.MyPictures, Environment.SpecialFolder.MyDocuments}
            Dim sFolder As String = Environment.GetFolderPath(f)
            If sFolder <> "" AndAlso Directory.Exists(sFolder) Then Return sFolder
        Next
        Return Application.StartupPath
    End Function

    ''' <summary>Takes the metadata fields to import (setting "tagmetadata") into the import parameters.</summary>
    Public Sub doPopulateMetaDataNFOImportParams()
        frmMain.g_ezfpMetaDataImportParams.txtMetadata = getConfigValueByParam("tagmetadata")
    End Sub

#End Region

End Module
