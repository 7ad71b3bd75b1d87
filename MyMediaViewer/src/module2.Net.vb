Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Data.SqlServerCe
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Internet content: web service addresses, video downloads, media information read from files,
''' descriptions, ratings, media art and cast, performer details and the plugins.
''' </summary>
Partial Module module2

#Region "Web services"

    ''' <summary>The TMDb website (setting TMDbWebsiteURL); the TMDb tab of frmMediaInfo browses it.</summary>
    Public ReadOnly Property TMDB_BASE_URL As String
        Get
            Return My.Settings.TMDbWebsiteURL
        End Get
    End Property

    ''' <summary>Language of TMDb requests: "tmdb_language", or the system culture when that is SYSTEM.</summary>
    Public EZFP_TMDB_LANGUAGE As String = Threading.Thread.CurrentThread.CurrentCulture.Name
    ''' <summary>Languages offered for TMDb (plugins page).</summary>
    Public EZFP_LANGUAGES() As String = {"en-US", "en-GB", "de-DE", "fr-FR", "es-ES", "es-MX", "it-IT", "nl-NL", "pt-BR", "pt-PT",
                                         "ru-RU", "pl-PL", "cs-CZ", "hu-HU", "sv-SE", "da-DK", "fi-FI", "nb-NO", "tr-TR", "el-GR",
                                         "he-IL", "ja-JP", "ko-KR", "zh-CN", "zh-TW"}

    ''' <summary>TMDb page shown in frmMediaInfo's browser (TMDB_TYPE): 0 home or other, 1 movie, 2 TV show.</summary>
    Public Enum TMDbPageType
        Home = 0
        Movie = 1
        TV = 2
    End Enum

    ''' <summary>Website search addresses: 1 TMDb, 2 IMDb, 3 IAFD, 4 Google, 5 Adult DVD Empire.</summary>
    Public Function getWebsiteSearchURL(ByVal site As Integer, ByVal search As String, ByVal source As Integer) As String
        ' source 0 is a search read by the program (search already escaped), 1 the frmMediaInfo
        ' browser, 2 the frmEditCast browser, which looks for a person.
        If source <> 0 Then search = Uri.EscapeDataString(search.Replace("+", " ").Trim)
        Select Case site
            Case 1
                Return TMDB_BASE_URL & "search" & If(source = 2, "/person", "") & "?query=" & search
            Case 2
                Return "https://www.imdb.com/find?q=" & search & If(source = 2, "&s=nm", "")
            Case 3
                Return "http://www.iafd.com/results.asp?searchtype=comprehensive&searchstring=" & search
            Case 5
                Return "https://www.adultdvdempire.com/allsearch/search?q=" & search
            Case Else
                Return "https://www.google.com/search?q=" & search
        End Select
    End Function

    ''' <summary>Text and icon of an entry of the website menus (same numbers as getWebsiteSearchURL).</summary>
    Public Sub initHelperWebsiteMenu(ByVal site As Integer, ByRef item As ToolStripMenuItem)
        Select Case site
            Case 1
                item.Text = "TMDb"
                item.Image = My.Resources.tmdb
            Case 2
                item.Text = "IMDb"
                item.Image = My.Resources.imdb
            Case 3
                item.Text = "IAFD"
                item.Image = My.Resources.iafd
            Case 4
                item.Text = "Google"
                item.Image = My.Resources.google
        End Select
        item.Tag = site
        item.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        item.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
    End Sub

    ''' <summary>
    ''' Asked before video or cast information is downloaded: the first time, the TMDb notice; True
    ''' when it is (or has been) accepted.
    ''' </summary>
    Public Function doPromptDownloadVideoInfo(ByVal search As String) As Boolean
        If getConfigValueByParam("tmdbnotice") = "X" Then Return True
        If frmEZFPMessageBox.showEZFPMsgBox("Information for <b>" & WebUtility.HtmlEncode(If(search, "").Trim) & "</b> is downloaded from TMDb (The Movie Database)." & vbCrLf & vbCrLf _
                                            & "This product uses the TMDb API but is not endorsed or certified by TMDb." & vbCrLf & vbCrLf _
                                            & "Continue?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True) = MsgBoxResult.Yes Then
            setConfigValueByParam("tmdbnotice", "X", Nothing, False, True)
            Return True
        End If
        Return False
    End Function

#End Region

#Region "Downloads"

    Public g_downloadVideoParams As New downloadVideoParams
    ''' <summary>Selectors of the video download sites and the site flags (initWebsiteSelectors).</summary>
    Public g_downloadVideoSelectors As New downloadVideoSelectors
    ''' <summary>Site lists and selectors of the second video service (initKVideoParams).</summary>
    Public g_KVideoParams As New KVideoData
    ''' <summary>State of the internet content browser, kept in icb.bin.</summary>
    Public g_InternetContentBrowserHistory As New InternetContentBrowserHistory
    ''' <summary>Video given on the command line or by a second copy, played once the library is shown.</summary>
    Public ezfpLaunchVideo As String = ""

    ''' <summary>
    ''' Search page of the video service tried when the converter page finds no video (frmMain
    ''' doDownloadVideoFromURL, step 1000); the escaped video address is appended. Setting
    ''' VideoSearchServiceURL, empty by default because the code names no address.
    ''' </summary>
    Public ReadOnly Property videoSearchServiceURL As String
        Get
            Return My.Settings.VideoSearchServiceURL
        End Get
    End Property

    ''' <summary>Sets the status of a download of the internet content browser.</summary>
    Public Sub doUpdateRequestState(ByRef st As RequestState, ByVal status As RequestState.ezfpFileDownloadStatus)
        If IsNothing(st) Then Exit Sub
        st.status = status
        Select Case status
            Case RequestState.ezfpFileDownloadStatus.completed
                st.statusmsg = If(st.totalBytesRead > 0 AndAlso st.contentLength > 0 AndAlso st.totalBytesRead < st.contentLength, "Incomplete", "Completed")
            Case RequestState.ezfpFileDownloadStatus.failed
                st.failed = True
                st.statusmsg = "Failed"
            Case Else
                st.statusmsg = status.ToString
        End Select
    End Sub

#End Region

#Region "Plugins"

    ''' <summary>The plugins: "name::::description" (0 MPlayer, 1 TMDb, 2 K-Lite Codec Pack, 3 Adult).</summary>
    Public EZFP_PLUGIN_TEXT() As String = {
        "MPlayer::::Plays videos in the EazyFlixPix player, including formats Windows Media Player cannot play." & vbCrLf & "Installed with EazyFlixPix.",
        "TMDb::::Downloads titles, descriptions, posters, tags and cast of movies and TV shows from The Movie Database." & vbCrLf & "This product uses the TMDb API but is not endorsed or certified by TMDb.",
        "K-Lite Codec Pack::::Codecs that let Windows Media Player play more video formats.",
        "Adult::::Tag categories for adult content, with performer pictures and biographies."
    }

    Private ReadOnly l_pluginIcons() As String = {"plugin_mplayer.png", "plugin_tmdb.png", "plugin_klite.png", "plugin_adult.png"}

    ''' <summary>Writes the plugin icons to the graphics folder, where the plugin pages show them.</summary>
    Public Sub exportWizardPluginIcons()
        Dim icons() As Image = {My.Resources.MPlayer_plugin, My.Resources.tmdb_plugin, My.Resources.K_Lite_plugin, My.Resources.A_plugin}
        For i As Integer = 0 To icons.Length - 1
            Try
                Dim f As String = LocalAppDataFolder & "\graphics\" & l_pluginIcons(i)
                If Not File.Exists(f) Then
                    If Not Directory.Exists(LocalAppDataFolder & "\graphics") Then Directory.CreateDirectory(LocalAppDataFolder & "\graphics")
                    icons(i).Save(getNativePath(f), Imaging.ImageFormat.Png)
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>Icon of plugin idx for a page in the temp folder.</summary>
    Public Function addPluginIcon(ByVal idx As Integer) As String
        If idx < 0 OrElse idx > l_pluginIcons.Length - 1 Then Return ""
        Return "<img class=""plugin-icon"" src=""../graphics/" & l_pluginIcons(idx) & """>"
    End Function

    ''' <summary>The adult plugin is the Adult tag preset: installed when its performer category exists.</summary>
    Public Function doesAdultPluginExist() As Boolean
        Try
            If IsNothing(searchCrit) Then Return False
            Return getTagCategoryIdxByName(getAdultPerformerTagCategory()) > -1
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>True when the K-Lite Codec Pack is installed (its uninstall key or its folder).</summary>
    Public Function doesKLitePluginExist() As Boolean
        Try
            For Each k As String In {"HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\KLiteCodecPack_is1",
                                     "HKEY_LOCAL_MACHINE\SOFTWARE\WOW6432Node\Microsoft\Windows\CurrentVersion\Uninstall\KLiteCodecPack_is1"}
                If Not IsNothing(Microsoft.Win32.Registry.GetValue(k, "DisplayName", Nothing)) Then Return True
            Next
        Catch ex As Exception
        End Try
        For Each pf As String In {Environment.GetEnvironmentVariable("ProgramFiles"), Environment.GetEnvironmentVariable("ProgramFiles(x86)")}
            If Not String.IsNullOrEmpty(pf) AndAlso Directory.Exists(Path.Combine(pf, "K-Lite Codec Pack")) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The K-Lite plugin for the player: True when the codec pack is installed; otherwise a message
    ''' unless bypassMessage.
    ''' </summary>
    Public Function doValidateKLitePlugin(ByVal showStatus As Boolean, ByVal bypassMessage As Boolean) As Boolean
        If showStatus Then frmMain.displayStatus("Checking for the K-Lite Codec Pack...", False, -1, False)
        Dim found As Boolean = doesKLitePluginExist()
        If showStatus Then frmMain.displayStatus("", False, -1, False)
        If Not found AndAlso Not bypassMessage Then
            frmEZFPMessageBox.showEZFPMsgBox("The K-Lite Codec Pack is not installed on this computer." & vbCrLf & vbCrLf & "Install it, then install the plugin again.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix")
        End If
        Return found
    End Function

    ''' <summary>
    ''' Installs a plugin ticked in the new user wizard, as the Plugins tab does without asking: 1
    ''' the adult plugin (the Adult tag preset), 2 the K-Lite plugin (the codec pack must be
    ''' installed; the player settings then use it).
    ''' </summary>
    Public Sub installPremiumPlugin(ByVal plugin As Integer)
        Select Case plugin
            Case 1
                frmSettings.doImportTagPreset("Adult", True, True, False, False, "", False)
            Case 2
                If doValidateKLitePlugin(True, False) Then
                    frmSettings.rbMoviePlayerWMP.Checked = True
                    frmSettings.rbEZFPMediaPlayer2.Checked = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Sets up the Movie Thumbnailer (mtn): the copy in the plugin folder, or else mtn on the
    ''' system path. The result is stored in "mtnpath" and "useprogrammtnpath".
    ''' </summary>
    Public Sub doValidateMovieThumbnailerPlugin()
        frmMain.displayStatus("Installing Movie Thumbnailer...", False, -1, False)
        Dim pluginPath As String = LocalAppDataFolder & "\plugins\mtn\mtn.exe"
        Dim found As String = ""
        Dim useplugin As Boolean = File.Exists(pluginPath)
        If useplugin Then
            found = pluginPath
        Else
            For Each dir As String In Split("" & Environment.GetEnvironmentVariable("PATH"), Path.PathSeparator)
                If dir.Trim.Length = 0 Then Continue For
                For Each exe As String In {"mtn", "mtn.exe"}
                    If File.Exists(Path.Combine(dir, exe)) Then
                        found = Path.Combine(dir, exe)
                        Exit For
                    End If
                Next
                If found.Length > 0 Then Exit For
            Next
        End If
        If found.Length > 0 Then
            setConfigValueByParam("mtnpath", If(useplugin, "", found), Nothing, False, False)
            setConfigValueByParam("useprogrammtnpath", If(useplugin, "X", ""), Nothing, False, False)
            doSetMTNTHPath(found)
        Else
            frmEZFPMessageBox.showEZFPMsgBox("Movie Thumbnailer could not be installed", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix")
        End If
    End Sub

    ''' <summary>
    ''' Shows the stored mtn settings in frmPluginSettings and applies them. With nothing stored (a
    ''' new library) the plugin copy stays in use, as the window's default.
    ''' </summary>
    Public Sub doLoadMTNSettings()
        Dim bypass As Boolean = bypassUpdateConfig
        bypassUpdateConfig = True
        Try
            Dim useProgram As Boolean = getConfigValueByParam("useprogrammtnpath") = "X" OrElse getConfigValueByParam("mtnpath") = ""
            frmPluginSettings.txtMTNPath.Text = getConfigValueByParam("mtnpath")
            frmPluginSettings.rbMovieThumbnailerPath1.Checked = useProgram
            frmPluginSettings.rbMovieThumbnailerPath2.Checked = Not useProgram
            doSetMTNTHPath(If(useProgram, LocalAppDataFolder & "\plugins\mtn\mtn.exe", frmPluginSettings.txtMTNPath.Text))
        Catch ex As Exception
        End Try
        bypassUpdateConfig = bypass
    End Sub

#End Region

#Region "Media information"

    ''' <summary>
    ''' A value of a file's media information (MediaInfo), or with no parameter its whole report as
    ''' HTML tables (frmMediaInfo.doBuildMediaDetailPage). "" when the file cannot be read.
    ''' </summary>
    Public Function getMediaInfo(ByVal filename As String, ByVal kind As MediaInfoNET.StreamKind, ByVal parameter As String, ByVal streamNumber As Integer) As String
        Dim ret As String = ""
        Try
            Dim mi As New MediaInfoNET.MediaInfo
            If mi.Open(filename) > 0 Then
                If parameter.Trim.Length = 0 Then
                    mi.Option_("Inform", "HTML")
                    ret = mi.Inform()
                Else
                    ret = mi.Get_(kind, streamNumber, parameter)
                End If
                mi.Close()
            End If
        Catch ex As Exception
            ret = ""
        End Try
        Return If(ret, "")
    End Function

    ''' <summary>Size, date, dimensions, bit rate and duration of a video (MediaInfo).</summary>
    Public Sub GetMediaInfoDetails(ByRef v As videoProps, ByVal mtype As Integer)
        Dim f As String = v.fullpath & v.fileName
        Try
            If File.Exists(f) Then
                Dim fi As New FileInfo(f)
                v.filesize = fi.Length
                v.filedate = fi.LastWriteTime
            End If
            v.width = CInt(Val(getMediaInfo(f, MediaInfoNET.StreamKind.Visual, "Width", 0)))
            v.height = CInt(Val(getMediaInfo(f, MediaInfoNET.StreamKind.Visual, "Height", 0)))
            If mtype = mediaTypes.movie Then
                v.bitrate = CInt(Val(getMediaInfo(f, MediaInfoNET.StreamKind.General, "OverallBitRate", 0)) / 1000)
                v.duration = CInt(Val(getMediaInfo(f, MediaInfoNET.StreamKind.General, "Duration", 0)) / 1000)
                v.durstring = getMediaInfo(f, MediaInfoNET.StreamKind.General, "Duration/String3", 0)
                If v.durstring.Contains(".") Then v.durstring = v.durstring.Substring(0, v.durstring.IndexOf("."))
                v.fps = Val(getMediaInfo(f, MediaInfoNET.StreamKind.Visual, "FrameRate", 0))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The same details read by ffmpeg, for files MediaInfo gives no duration for: the stream
    ''' summary ffmpeg prints ("Duration: 00:01:02.50, start: ..., bitrate: 900 kb/s",
    ''' "Video: h264 ..., 640x360 ...").
    ''' </summary>
    Public Sub GetMediaInfoDetailsV2(ByRef v As videoProps, ByVal mtype As Integer)
        Dim f As String = v.fullpath & v.fileName
        If EZFPThumbnailPreviewPath.Trim.Length = 0 OrElse Not File.Exists(f) Then Exit Sub
        Try
            Dim psi As New ProcessStartInfo(EZFPThumbnailPreviewPath, "-hide_banner -i """ & f.Replace("\"c, Path.DirectorySeparatorChar) & """")
            psi.UseShellExecute = False
            psi.CreateNoWindow = True
            psi.RedirectStandardError = True
            Dim output As String
            Using p As Process = Process.Start(psi)
                output = p.StandardError.ReadToEnd()
                p.WaitForExit(15000)
            End Using
            Dim m As RegularExpressions.Match = RegularExpressions.Regex.Match(output, "Duration: (\d+):(\d+):(\d+)(\.\d+)?")
            If m.Success Then
                v.duration = CInt(m.Groups(1).Value) * 3600 + CInt(m.Groups(2).Value) * 60 + CInt(m.Groups(3).Value)
                v.durstring = m.Groups(1).Value & ":" & m.Groups(2).Value & ":" & m.Groups(3).Value
            End If
            m = RegularExpressions.Regex.Match(output, "bitrate: (\d+) kb/s")
            If m.Success Then v.bitrate = CInt(m.Groups(1).Value)
            m = RegularExpressions.Regex.Match(output, "Video: .*?(\d{2,5})x(\d{2,5})")
            If m.Success Then
                v.width = CInt(m.Groups(1).Value)
                v.height = CInt(m.Groups(2).Value)
            End If
            m = RegularExpressions.Regex.Match(output, "([\d.]+) fps")
            If m.Success Then v.fps = Val(m.Groups(1).Value)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Tags, title and rating stored in a file's metadata. fields lists the metadata fields whose
    ''' values become tags (setting "tagmetadata", separated by ";", "," or new lines); withRating
    ''' also reads the rating (0 to 10, as the library stores it).
    ''' </summary>
    Public Function getMetadatainfo(ByVal filename As String, ByVal mtype As Integer, ByVal fields As String, ByVal withRating As Boolean) As contentMetaData
        Dim md As New contentMetaData
        Try
            md.Title = getMediaInfo(filename, MediaInfoNET.StreamKind.General, "Title", 0).Trim
            If md.Title.Length = 0 Then md.Title = getMediaInfo(filename, MediaInfoNET.StreamKind.General, "Movie", 0).Trim
            For Each fld As String In If(fields, "").Split(New Char() {";"c, ","c, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                Dim val As String = getMediaInfo(filename, MediaInfoNET.StreamKind.General, fld.Trim, 0).Trim
                If val.Length > 0 Then md.tags &= If(md.tags.Length > 0, ";", "") & val.Replace(" / ", ";")
            Next
            If withRating Then
                Dim r As String = getMediaInfo(filename, MediaInfoNET.StreamKind.General, "Rating", 0).Trim
                If IsNumeric(r) Then
                    ' Files store 0-5 stars (or 0-100 percent); the library keeps half stars 0-10.
                    Dim rv As Double = CDbl(r)
                    md.rating = CInt(If(rv > 5, rv / 10, rv * 2))
                End If
            End If
        Catch ex As Exception
        End Try
        Return md
    End Function

    ''' <summary>Copies the title in each video's metadata into its custom title (movies.title).</summary>
    Public Sub doImportTitleFromVideos()
        Try
            Dim videos As List(Of movies) = db.ExecuteStoreQuery(Of movies)("SELECT * FROM movies").ToList
            Dim cnt As Integer = 0
            For Each m As movies In videos
                cnt += 1
                frmMain.displayStatus("Importing titles... (" & cnt & " of " & videos.Count & ")", False, -1, False)
                Dim title As String = getMetadatainfo(Path.Combine(m.fullpath, m.filename), mediaTypes.movie, "", False).Title
                If title.Length > 255 Then title = title.Substring(0, 254)
                If title.Length > 0 Then ExecSQL("UPDATE movies SET title = {0} WHERE ID = {1}", title, m.ID)
                DoEvents(False)
            Next
        Catch ex As Exception
        End Try
        frmMain.displayStatus("", False, -1, False)
    End Sub

#End Region

#Region "Descriptions"

    ''' <summary>
    ''' descriptions.mtype and key of a description: files by id (remoteid), tags, categories and
    ''' folders by their text (keyword).
    ''' </summary>
    Private Function getDescriptionType(ByVal mtype As Integer, ByRef byKeyword As Boolean) As Integer
        byKeyword = False
        Select Case mtype
            Case mediaTypes.movies, mediaTypes.movie, mediaTypes.moviedescription
                Return mediaTypes.moviedescription
            Case mediaTypes.pictures, mediaTypes.picture, mediaTypes.picturedescription
                Return mediaTypes.picturedescription
            Case mediaTypes.clips, mediaTypes.clipdescription
                Return mediaTypes.clipdescription
        End Select
        byKeyword = True
        Select Case mtype
            Case mediaTypes.videofolder, mediaTypes.videomultifolder, mediaTypes.videofolderdescription
                Return mediaTypes.videofolderdescription
            Case mediaTypes.imagefolder, mediaTypes.pictmultifolder, mediaTypes.imagefolderdescription
                Return mediaTypes.imagefolderdescription
            Case mediaTypes.category, mediaTypes.videocategory, mediaTypes.categorydescription
                Return mediaTypes.categorydescription
        End Select
        Return mediaTypes.tag
    End Function

    ''' <summary>
    ''' Description of a file (by id), or of a tag ("TAG:category:tag"), category or folder (by
    ''' info). forEdit gives the text with Windows line ends for a text box.
    ''' </summary>
    Public Function getMediaDescription(ByVal mtype As Integer, ByVal info As String, ByVal id As Object, ByVal forEdit As Boolean) As String
        Dim desc As String = ""
        Try
            Dim byKeyword As Boolean
            Dim dtype As Integer = getDescriptionType(mtype, byKeyword)
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                Using cmd As New SqlCeCommand("SELECT description FROM descriptions WHERE mtype = @mtype AND " & If(byKeyword, "keyword = @key", "remoteid = @key"), conn)
                    cmd.Parameters.AddWithValue("@mtype", dtype)
                    If byKeyword Then
                        cmd.Parameters.AddWithValue("@key", If(info, ""))
                    Else
                        cmd.Parameters.AddWithValue("@key", CInt(Val("" & id)))
                    End If
                    Dim o As Object = cmd.ExecuteScalar()
                    If Not IsNothing(o) AndAlso Not IsDBNull(o) Then desc = CStr(o)
                End Using
            End Using
        Catch ex As Exception
            desc = ""
        End Try
        If forEdit Then desc = desc.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
        Return desc
    End Function

    ''' <summary>
    ''' Stores (or with an empty text removes) a description; the key as in getMediaDescription.
    ''' refreshPage rebuilds the open library page so it shows the new text.
    ''' </summary>
    Public Sub setMediaDescription(ByVal desc As String, ByVal mtype As Integer, ByVal info As String, ByVal id As Object, Optional ByVal refreshPage As Boolean = False, Optional ByVal appendText As Boolean = False)
        Try
            Dim byKeyword As Boolean
            Dim dtype As Integer = getDescriptionType(mtype, byKeyword)
            Dim remoteid As Integer = If(byKeyword, 0, CInt(Val("" & id)))
            Dim key As String = If(byKeyword, If(info, ""), If(info, ""))
            If IsNothing(desc) Then desc = ""
            If appendText Then
                Dim existing As String = getMediaDescription(mtype, info, id, False)
                If existing.Length > 0 Then desc = existing & vbCrLf & vbCrLf & desc
            End If
            If byKeyword Then
                ExecSQL("DELETE descriptions WHERE mtype = {0} AND keyword = {1}", dtype, key)
            Else
                ExecSQL("DELETE descriptions WHERE mtype = {0} AND remoteid = {1}", dtype, remoteid)
            End If
            If desc.Trim.Length > 0 Then
                ExecSQL("INSERT INTO descriptions (mtype, remoteid, keyword, description) VALUES ({0}, {1}, {2}, {3})", dtype, remoteid, If(key.Length > 255, key.Substring(0, 255), key), desc)
            End If
            If refreshPage Then execJSScript(frmMain.WebBrowser1, "if (typeof refreshOpenPanel == 'function') {refreshOpenPanel();}", False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A description as HTML: line breaks kept, links clickable, and the words of the description
    ''' highlight (My.Settings.DescriptionHighlight, e.g. "Directed by:") in bold in color.
    ''' bypassHighlight leaves them plain; isEncoded means the text is already HTML.
    ''' </summary>
    Public Function formatDescription(ByVal description As String, ByVal color As String, ByVal bypassHighlight As Boolean, ByVal isEncoded As Boolean) As String
        If IsNothing(description) Then Return ""
        Dim html As String = If(isEncoded, description, WebUtility.HtmlEncode(description))
        html = html.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
        html = RegularExpressions.Regex.Replace(html, "(https?://[^\s<""']+)", "<a href='#' onclick='window.external.navigateHyperlink(""$1""); return false;'>$1</a>")
        If Not bypassHighlight Then
            For Each word As String In If(My.Settings.DescriptionHighlight, "").Split(","c)
                Dim w As String = WebUtility.HtmlEncode(word.Trim)
                If w.Length = 0 Then Continue For
                html = RegularExpressions.Regex.Replace(html, "(^|\n)(" & RegularExpressions.Regex.Escape(w) & ")", "$1<span style='font-weight:bold; color:" & color & ";'>$2</span>", RegularExpressions.RegexOptions.IgnoreCase)
            Next
        End If
        Return html.Replace(vbLf, "<br>")
    End Function

    ''' <summary>Opens the list of description highlight words.</summary>
    Public Sub doSetDescriptionHighlight()
        frmEZFPEditSettings.initMe(12, "")
    End Sub

    ''' <summary>
    ''' Display values of the edit pages: 1 file name, 3 character, 4 title (the text as shown),
    ''' 2 the color to show a text in (grey when it is empty).
    ''' </summary>
    Public Function getCastProperty(ByVal cmd As Integer, ByVal txt As String) As String
        If IsNothing(txt) Then txt = ""
        Select Case cmd
            Case 2
                Return If(txt.Trim.Length > 0, "#1C1C1C", "#A0A0A0")
            Case Else
                Return txt.Trim
        End Select
    End Function

#End Region

#Region "Ratings"

    ''' <summary>Class of star i of a rating 0-10 (two per star): vro on, vrh half, vrf off.</summary>
    Public Function getRatingClass(ByVal i As Integer, ByVal rating As Object) As String
        Dim r As Integer = CInt(Val("" & rating))
        If r >= i * 2 Then Return "vro"
        If r = i * 2 - 1 Then Return "vrh"
        Return "vrf"
    End Function

    ''' <summary>True when the video has an IMDb, Rotten Tomatoes or Metacritic rating to show.</summary>
    Public Function showVideoMPAA_Ratings(ByVal details As List(Of movies)) As Boolean
        If IsNothing(details) OrElse details.Count = 0 Then Return False
        With details(0)
            Return .imdb.GetValueOrDefault > 0 OrElse .rottentomatoes.GetValueOrDefault > 0 OrElse .metacritic.GetValueOrDefault > 0
        End With
    End Function

#End Region

#Region "Media art"

    ''' <summary>Content the media art and cast pages are built for (mediaart.remoteid).</summary>
    Public g_mediaArtContentID As Integer = -1

    Public Enum mediaArtType
        NotSpecified = 0
        Frontcover = 1
        Backcover = 2
        Poster = 3
        Actor = 4
        Actress = 5
        Screenshot = 6
        Tag = 7
        Other = 8
    End Enum

    ''' <summary>Kinds of item the lightbox lists assignments for (frmMain.doTagAssignedProcess).</summary>
    Public Enum lightboxPanelCategory
        Cast = ItemCategoryAssignmentTypeEnum.Cast
    End Enum

    ''' <summary>Media a content statistics run covers (frmMain.getMediaContentStats): 999 videos and pictures.</summary>
    Public Enum metadataCriteriaType
        All = 999
    End Enum

    ''' <summary>mediaart.mediatype of the library shown: movie or picture.</summary>
    Public Function getMediaTypeForMediaArt() As Integer
        Return If(mediaType = mediaTypes.pictures, mediaTypes.picture, mediaTypes.movie)
    End Function

    ''' <summary>
    ''' Stores an image file as media art of a video (flag M), or as its cast (flag T, or V for a
    ''' video clip) with the character as description and the tag and its category and names.
    ''' replaceType first removes art of the same image type; refreshPage reloads frmMediaInfo's
    ''' media art page; deleteFile removes the (downloaded) file afterwards.
    ''' </summary>
    Public Sub insertImageAsMediaArt(ByVal remoteID As Integer, ByVal imgFile As String, ByVal imageType As Integer,
                                     ByVal replaceType As Boolean, ByVal refreshPage As Boolean, ByVal isCast As Boolean,
                                     ByVal description As String, ByVal category As String, ByVal tag As String,
                                     ByVal name1 As String, ByVal name2 As String, ByVal isClip As Boolean, ByVal deleteFile As Boolean)
        Try
            If Not File.Exists(imgFile) Then Exit Sub
            Dim img() As Byte = File.ReadAllBytes(imgFile)
            Dim flag As String = If(isCast, If(isClip, "V", "T"), "M")
            Dim mtype As Integer = getMediaTypeForMediaArt()
            If isCast Then
                ExecSQL("DELETE mediaart WHERE remoteid = {0} AND mediatype = {1} AND flag = {2} AND tag = {3}", remoteID, mtype, flag, tag)
            ElseIf replaceType Then
                ExecSQL("DELETE mediaart WHERE remoteid = {0} AND mediatype = {1} AND flag = 'M' AND imagetype = {2}", remoteID, mtype, imageType)
            End If
            Dim position As Integer = getRecordCountBySQL("mediaart", "remoteid = " & remoteID & " AND mediatype = " & mtype & " AND flag = '" & flag & "'") + 1
            ExecSQL("INSERT INTO mediaart(ID, remoteID, mediatype, imagetype, position, description, category, tag, name1, name2, flag, img) values ({0}, {1}, {2}, {3}, {4}, {5}, {6}, {7}, {8}, {9}, {10}, {11})",
                    getNextMediaArtId(False), remoteID, mtype, imageType, position, description, category, tag, name1, name2, flag, img)
            If deleteFile Then KillFiles(imgFile, False)
            If refreshPage AndAlso frmMediaInfo.Visible Then
                If isCast Then
                    frmMediaInfo.doInitCastPage(1, "[NONE]", g_movieInfoKeywords)
                Else
                    doReorderMediaArt(remoteID, -1, -1)
                    frmMediaInfo.doInitMediaArtPage(remoteID, False)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Stores the image of a cast tag (tag_images) as cast art of a video with the character played.</summary>
    Public Sub insertTagImageAsMediaArt(ByVal remoteID As Integer, ByVal category As String, ByVal tag As String, ByVal character As String, ByVal isClip As Boolean)
        Dim img As String = getTagImageByCategory(category, tag, True)
        If img.Length = 0 Then Exit Sub
        Dim name1 As String = "", name2 As String = ""
        parseTagIntoNames(tag, name1, name2)
        Dim itype As Integer = If(String.Equals(category, getActressCategory(), StringComparison.OrdinalIgnoreCase), mediaArtType.Actress,
                                  If(String.Equals(category, getActorCategory(), StringComparison.OrdinalIgnoreCase), mediaArtType.Actor, mediaArtType.Tag))
        insertImageAsMediaArt(remoteID, img, itype, False, False, True, If(character, ""), category, tag, name1, name2, isClip, False)
    End Sub

    ''' <summary>Cast of frmMediaInfo is stored for the clip shown rather than its video.</summary>
    Public Function isCastForVideoClip() As Boolean
        Return frmMediaInfo.currentContentType = mediaTypes.clips
    End Function

    ''' <summary>
    ''' Media art order (flag M) of a content: moves the art at position fromPos to toPos and the
    ''' other one to fromPos; -1, -1 renumbers the positions 1, 2, 3... in their order.
    ''' </summary>
    Public Sub doReorderMediaArt(ByVal remoteID As Integer, ByVal fromPos As Integer, ByVal toPos As Integer)
        Try
            Dim mtype As Integer = getMediaTypeForMediaArt()
            If fromPos = -1 OrElse toPos = -1 Then
                Dim ids As List(Of Integer) = db.ExecuteStoreQuery(Of Integer)("SELECT ID FROM mediaart WHERE remoteid = {0} AND mediatype = {1} AND flag = 'M' ORDER BY position", remoteID, mtype).ToList
                For i As Integer = 0 To ids.Count - 1
                    ExecSQL("UPDATE mediaart SET position = {0} WHERE ID = {1}", i + 1, ids(i))
                Next
            Else
                ExecSQL("UPDATE mediaart SET position = -1 WHERE remoteid = {0} AND mediatype = {1} AND flag = 'M' AND position = {2}", remoteID, mtype, toPos)
                ExecSQL("UPDATE mediaart SET position = {0} WHERE remoteid = {1} AND mediatype = {2} AND flag = 'M' AND position = {3}", toPos, remoteID, mtype, fromPos)
                ExecSQL("UPDATE mediaart SET position = {0} WHERE remoteid = {1} AND mediatype = {2} AND flag = 'M' AND position = -1", fromPos, remoteID, mtype)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>A cast art row by its ID; withBio also reads the performer's biography (tag description).</summary>
    Public Function getCastFromMediaArt(ByVal ID As Integer, ByVal withBio As Boolean) As EZFPMediaArtData
        Dim ma As EZFPMediaArtData = Nothing
        Try
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                Using cmd As New SqlCeCommand("SELECT * FROM mediaart WHERE ID = @id", conn)
                    cmd.Parameters.AddWithValue("@id", ID)
                    Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                        If rdr.Read Then
                            ma = New EZFPMediaArtData(CInt(rdr("ID")), CInt(rdr("remoteid")), CInt(If(IsDBNull(rdr("position")), 0, rdr("position"))),
                                                      CInt(If(IsDBNull(rdr("imagetype")), 0, rdr("imagetype"))), If(IsDBNull(rdr("description")), "", CStr(rdr("description"))),
                                                      If(IsDBNull(rdr("img")), Nothing, CType(rdr("img"), Byte())), If(IsDBNull(rdr("category")), "", CStr(rdr("category"))),
                                                      If(IsDBNull(rdr("tag")), "", CStr(rdr("tag"))), If(IsDBNull(rdr("name1")), "", CStr(rdr("name1"))),
                                                      If(IsDBNull(rdr("name2")), "", CStr(rdr("name2"))), If(IsDBNull(rdr("flag")), "", CStr(rdr("flag"))))
                        End If
                    End Using
                End Using
            End Using
            If Not IsNothing(ma) AndAlso withBio Then
                ma.Bio = getMediaDescription(mediaTypes.tag, "TAG:" & ma.Category & ":" & ma.Tag, "", False)
            End If
        Catch ex As Exception
        End Try
        Return ma
    End Function

    ''' <summary>Shows the portrait of a cast art row in the image viewer.</summary>
    Public Sub GlobalShowCastImage(ByVal ID As Integer, ByVal animate As Boolean)
        Dim ma As EZFPMediaArtData = getCastFromMediaArt(ID, False)
        If IsNothing(ma) Then Exit Sub
        Dim img As String = getTagImageByCategory(ma.Category, ma.Tag, True)
        If img.Length = 0 AndAlso Not IsNothing(ma.Img) Then
            img = LocalAppDataTempFolder & "\mediaart" & ID & ".jpg"
            File.WriteAllBytes(img, ma.Img)
        End If
        ma.disposeMe()
        If img.Length > 0 AndAlso File.Exists(img) Then doShowMaxMediaImage(ID.ToString, img, animate)
    End Sub

#End Region

#Region "Cast"

    ''' <summary>
    ''' Cast of the content g_mediaArtContentID from its cast art (flag "T", or "V" for a clip) as
    ''' page items, with the tags of keywords only; found gets the number. withOptions adds the
    ''' frmMediaInfo option buttons (1 tag info, 2 search, 3 edit, 4 remove), isLightbox the
    ''' single search button of the lightbox, and asCells wraps each item in a table cell.
    ''' </summary>
    Public Function doGetMediaArtAsCast(ByVal keywords As Dictionary(Of String, String), ByVal flag As String, ByRef found As Integer,
                                        ByVal withOptions As Boolean, ByVal isLightbox As Boolean, ByVal asCells As Boolean) As String
        Dim sb As New StringBuilder
        found = 0
        Try
            Dim tags As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            If Not IsNothing(keywords) Then
                For Each k As String In keywords.Keys
                    tags.Add(k)
                Next
            End If
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                Using cmd As New SqlCeCommand("SELECT ID, description, category, tag, img FROM mediaart WHERE remoteid = @id AND mediatype = @mediatype AND flag = @flag ORDER BY position", conn)
                    cmd.Parameters.AddWithValue("@id", g_mediaArtContentID)
                    cmd.Parameters.AddWithValue("@mediatype", getMediaTypeForMediaArt())
                    cmd.Parameters.AddWithValue("@flag", flag)
                    Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                        While rdr.Read
                            Dim id As Integer = CInt(rdr("ID"))
                            Dim tag As String = If(IsDBNull(rdr("tag")), "", CStr(rdr("tag")))
                            Dim category As String = If(IsDBNull(rdr("category")), "", CStr(rdr("category")))
                            If IsNothing(keywords) OrElse tags.Contains(tag) Then
                                Dim img As String = getTagImageByCategory(category, tag, True)
                                If img.Length = 0 AndAlso Not IsDBNull(rdr("img")) Then
                                    img = LocalAppDataTempFolder & "\mediaart" & id & ".jpg"
                                    File.WriteAllBytes(img, CType(rdr("img"), Byte()))
                                End If
                                If img.Length = 0 Then img = EZFP_THUMBNAIL_PERSON
                                appendCastItem(sb, id, tag, If(IsDBNull(rdr("description")), "", CStr(rdr("description"))), img, withOptions, isLightbox, asCells)
                                found += 1
                            End If
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
        End Try
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Cast from the assigned tags that belong to a cast category (content without cast art); the
    ''' ID of each item is the tag's position in keywords.
    ''' </summary>
    Public Function doGetTagsAsCast(ByVal keywords As Dictionary(Of String, String), ByRef found As Integer) As String
        Dim sb As New StringBuilder
        found = 0
        If IsNothing(keywords) Then Return ""
        Dim idx As Integer = -1
        For Each tag As String In keywords.Keys.ToList
            idx += 1
            Dim category As String = getTagCategoryFromTag(tag)
            If category.Length = 0 OrElse Not isTagCategoryCast(category) Then Continue For
            appendCastItem(sb, idx, tag, "", getTagImageByCategory(category, tag, False), True, False, False)
            found += 1
        Next
        Return sb.ToString
    End Function

    Private Sub appendCastItem(ByRef sb As StringBuilder, ByVal id As Integer, ByVal tag As String, ByVal character As String, ByVal img As String,
                               ByVal withOptions As Boolean, ByVal isLightbox As Boolean, ByVal asCells As Boolean)
        Dim src As String = If(img.StartsWith("../"), img, getRandomURI(img))
        If asCells Then sb.Append("<td>")
        sb.Append("<div class='castitem'>")
        sb.Append("<div id='cast-" & id & "' class='mcontainer' data-id='" & id & "' data-name=""" & WebUtility.HtmlEncode(tag) & """>")
        sb.Append("<img id='cast-img-" & id & "' class='cast' src=""" & WebUtility.HtmlEncode(src) & """ data-id='" & id & "' title=""" & WebUtility.HtmlEncode(tag) & """>")
        If withOptions Or isLightbox Then
            sb.Append("<div id='cast-options-" & id & "' class='cast-options-container' data-id='" & id & "' style='visibility:hidden;'>")
            If isLightbox Then
                sb.Append("<span class='cast-options glyphicon glyphicon-search' title='search'></span>")
            Else
                sb.Append("<span class='cast-options glyphicon glyphicon-info-sign' data-cmd='1' title='tag info'></span>")
                sb.Append("<span class='cast-options glyphicon glyphicon-search' data-cmd='2' title='search'></span>")
                sb.Append("<span class='cast-options glyphicon glyphicon-pencil' data-cmd='3' title='edit'></span>")
                sb.Append("<span class='cast-options glyphicon glyphicon-remove' data-cmd='4' title='remove'></span>")
            End If
            sb.Append("</div>")
        End If
        sb.Append("<div id='cast-name-" & id & "' class='cast-name'>" & WebUtility.HtmlEncode(tag) & "</div>")
        sb.Append("<div id='cast-desc-" & id & "' class='cast-desc'>" & WebUtility.HtmlEncode(character) & "</div>")
        sb.Append("</div>")
        sb.Append("</div>")
        If asCells Then sb.Append("</td>")
    End Sub

    ''' <summary>Style of the cast items (portrait, name, character, option buttons).</summary>
    Public Function getSharedCastCSS() As String
        Dim css As New StringBuilder
        css.Append(" .mcontainer{ position:relative; display:inline-block; width:110px; margin:4px; text-align:center; vertical-align:top; } ")
        css.Append(" img.cast{ width:100px; height:140px; object-fit:cover; border:1px solid #D3D3D3; cursor:pointer; } ")
        css.Append(" .cast-name{ font:12px Arial, sans-serif; font-weight:bold; color:#1C1C1C; overflow:hidden; text-overflow:ellipsis; white-space:nowrap; } ")
        css.Append(" .cast-desc{ font:11px Arial, sans-serif; color:#696969; overflow:hidden; text-overflow:ellipsis; white-space:nowrap; } ")
        css.Append(" .cast-options-container{ position:absolute; top:2px; right:6px; background-color:rgba(255,255,255,0.85); border-radius:3px; } ")
        css.Append(" .cast-options{ cursor:pointer; padding:3px; font-size:12px; color:#" & g_programColors.cPageHdrBackcolor & "; } ")
        Return css.ToString
    End Function

    ''' <summary>Style of the isotope layout of the cast page.</summary>
    Public Function getISOCastCSS() As String
        Dim css As New StringBuilder
        css.Append(" #container{ position:relative; } ")
        css.Append(" .castitem{ float:left; } ")
        css.Append(" .isotope, .isotope .isotope-item{ -webkit-transition-duration:0.4s; transition-duration:0.4s; } ")
        css.Append(" .isotope{ -webkit-transition-property:height, width; transition-property:height, width; } ")
        css.Append(" .isotope .isotope-item{ -webkit-transition-property:-webkit-transform, opacity; transition-property:transform, opacity; } ")
        Return css.ToString
    End Function

    ''' <summary>
    ''' Fills the links row of a cast member (IMDb, TMDb) in the lightbox (source 1) or frmEditCast
    ''' (source 2) from the stored performer details, looked up in the background.
    ''' </summary>
    Public Sub getCastWebLinks(ByVal tag As String, ByVal category As String, ByVal source As Integer)
        Static links As CastWebLinks
        Try
            If IsNothing(links) Then links = New CastWebLinks
            If links.bgwGetWebLinks.IsBusy Then
                links.bgwGetWebLinks.CancelAsync()
                links = New CastWebLinks
            End If
            links.PerformerName = tag
            links.Source = source
            links.bgwGetWebLinks.RunWorkerAsync()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Links to a performer's IMDb and TMDb pages; without ids the home pages of both sites, until
    ''' CastWebLinks puts in the performer's own. source 1 is the lightbox, 2 frmEditCast.
    ''' </summary>
    Public Function getActorIMDBHTMLLink(ByVal imdbID As String, ByVal tmdbID As String, ByVal source As Integer) As String
        Dim imdbURL As String, tmdbURL As String
        If IsSomething(imdbID) Then
            imdbURL = "https://www.imdb.com/name/" & Uri.EscapeDataString(imdbID) & "/"
        Else
            imdbURL = "https://www.imdb.com/"
        End If
        If IsSomething(tmdbID) Then
            tmdbURL = TMDB_BASE_URL & "person/" & Uri.EscapeDataString(tmdbID)
        Else
            tmdbURL = TMDB_BASE_URL
        End If
        Dim cls As String = If(source = 1, "lb-cast-link", "ec-cast-link")
        Return "<a class='" & cls & "' href='#' onclick='window.external.navigateHyperlink(""" & imdbURL & """); return false;'><img src='../graphics/imdb.png' title='IMDb'></a>" &
               "<a class='" & cls & "' href='#' onclick='window.external.navigateHyperlink(""" & tmdbURL & """); return false;'><img src='../graphics/tmdb.png' title='TMDb'></a>"
    End Function

    ''' <summary>
    ''' The portrait URL of a performer page is a real picture (not the site's "no image" picture).
    ''' </summary>
    Public Function isValidPerformerImage(ByVal url As String) As Boolean
        If IsNothing(url) OrElse url.Trim.Length = 0 Then Return False
        Dim u As String = LCase(url)
        Return Not (u.Contains("nophoto") OrElse u.Contains("no_photo") OrElse u.Contains("noimage") OrElse u.Contains("no-image") OrElse u.Contains("blank") OrElse u.EndsWith(".gif"))
    End Function

#End Region

#Region "Performer details"

    Private l_actorDetails As Dictionary(Of String, ActorDetail)
    Private ReadOnly l_actorDetailsLock As New Object

    Private Function getActorDetailsFile() As String
        Return If(ezfpCacheFolder.Length > 0, ezfpCacheFolder, LocalAppDataFolder) & "\actordetails.bin"
    End Function

    Private Sub loadActorDetails()
        If Not IsNothing(l_actorDetails) Then Exit Sub
        l_actorDetails = New Dictionary(Of String, ActorDetail)(StringComparer.OrdinalIgnoreCase)
        Try
            If File.Exists(getActorDetailsFile()) Then
                Using fs As New FileStream(getActorDetailsFile(), FileMode.Open, FileAccess.Read)
                    Dim d As Dictionary(Of String, ActorDetail) = CType(New BinaryFormatter() With {.Binder = New CacheSerializationBinder}.Deserialize(fs), Dictionary(Of String, ActorDetail))
                    For Each kv In d
                        l_actorDetails(kv.Key) = kv.Value
                    Next
                End Using
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Keeps the details read for a performer (TMDb, IAFD), kept in the cache folder.</summary>
    Public Sub InsertActorDetail(ByVal performerName As String, ByVal detail As ActorDetail)
        If IsNothing(performerName) OrElse performerName.Trim.Length = 0 OrElse IsNothing(detail) Then Exit Sub
        SyncLock l_actorDetailsLock
            Try
                loadActorDetails()
                l_actorDetails(performerName.Trim) = detail
                Using fs As New FileStream(getActorDetailsFile(), FileMode.Create, FileAccess.Write)
                    Dim d As New Dictionary(Of String, ActorDetail)(l_actorDetails)
                    Call New BinaryFormatter().Serialize(fs, d)
                End Using
            Catch ex As Exception
            End Try
        End SyncLock
    End Sub

    ''' <summary>The stored details of a performer, or empty details when none were read.</summary>
    Public Function GetActorDetail(ByVal performerName As String) As ActorDetail
        SyncLock l_actorDetailsLock
            loadActorDetails()
            Dim detail As ActorDetail = Nothing
            If Not IsNothing(performerName) AndAlso l_actorDetails.TryGetValue(performerName.Trim, detail) Then Return detail
        End SyncLock
        Return New ActorDetail(If(performerName, ""), 0)
    End Function

    ''' <summary>
    ''' Downloads biography and portrait of every performer of tag category catIdx (searchCrit)
    ''' that has no portrait yet.
    ''' </summary>
    Public Sub doDownloadCastImages(ByVal catIdx As Integer)
        Try
            If IsNothing(searchCrit) OrElse catIdx < 0 OrElse catIdx > searchCrit.Count - 1 Then Exit Sub
            Dim category As String = CStr(searchCrit(catIdx).Item(1))
            Dim assignment As String = ""
            doParseAssignmentAndTagCategory(assignment, category)
            Dim tags As New List(Of String)
            For i As Integer = 2 To searchCrit(catIdx).Count
                tags.Add(CStr(searchCrit(catIdx).Item(i)))
            Next
            doDownloadCastImagesForTags(category, tags, "", False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Downloads the missing performer portraits of a tag category by its name.</summary>
    Public Sub doDownloadCastImagesByCategory(ByVal category As String, ByVal statusText As String, ByVal isPluginInstall As Boolean)
        Dim idx As Integer = getTagCategoryIdxByName(category)
        If idx < 0 Then Exit Sub
        Dim cat As String = CStr(searchCrit(idx).Item(1))
        Dim assignment As String = ""
        doParseAssignmentAndTagCategory(assignment, cat)
        Dim tags As New List(Of String)
        For i As Integer = 2 To searchCrit(idx).Count
            tags.Add(CStr(searchCrit(idx).Item(i)))
        Next
        doDownloadCastImagesForTags(cat, tags, statusText, isPluginInstall)
    End Sub

    ''' <summary>Asks, then downloads the missing performer portraits of a tag category.</summary>
    Public Sub doPromptToDownloadCastImage(ByVal category As String)
        If frmEZFPMessageBox.showEZFPMsgBox("Download pictures and biographies for the tags in <b>" & WebUtility.HtmlEncode(category) & "</b> that have no picture yet?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True) = MsgBoxResult.Yes Then
            doDownloadCastImagesByCategory(category, "", False)
            frmEZFPMessageBox.showEZFPMsgBox("Done!", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix")
        End If
    End Sub

    Private Sub doDownloadCastImagesForTags(ByVal category As String, ByVal tags As List(Of String), ByVal statusText As String, ByVal bypassUI As Boolean)
        Dim n As Integer = 0
        For Each tag As String In tags
            n += 1
            If tag.Trim.Length = 0 OrElse getTagImageFilename(category, tag).Length > 0 Then Continue For
            If Not bypassUI Then frmMain.displayStatus("Downloading " & If(statusText.Length > 0, statusText & " ", "") & "(" & n & " of " & tags.Count & ") " & tag, False, -1, False)
            Dim bio As String = "", img As String = ""
            If frmMediaInfo.downloadPerformerInformation(category, tag, bio, img, True) Then
                If IsSomething(bio) Then setMediaDescription(bio.Trim, mediaTypes.tag, "TAG:" & category & ":" & tag, "", False, False)
                If IsSomething(img) AndAlso File.Exists(img) Then frmSettings.doAddNewTagImage(category, tag, img)
            End If
            DoEvents(False)
        Next
        If Not bypassUI Then frmMain.displayStatus("", False, -1, False)
    End Sub

#End Region

#Region "Administration"

    ''' <summary>
    ''' Incorrectly assigned tags fix: points each video and picture tag (keyword.remoteID) at the
    ''' file its path and name belong to. The old ids are kept in keyword_remoteid_fix for the undo.
    ''' </summary>
    Public Sub doAdminKeywordRemoteIDFix()
        Try
            If Not doesTableExist("keyword_remoteid_fix") Then ExecSQL("CREATE TABLE keyword_remoteid_fix (ID int NOT NULL PRIMARY KEY, remoteID int)")
            doFixKeywordRemoteIDs("movies", mediaTypes.movie)
            doFixKeywordRemoteIDs("pictures", mediaTypes.picture)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub doFixKeywordRemoteIDs(ByVal table As String, ByVal ktype As Integer)
        Dim rows As List(Of keyword) = db.ExecuteStoreQuery(Of keyword)("SELECT id, keyword AS keyword1, type, remoteID, GUID, fullpath, filename, keytags FROM keyword WHERE type = {0}", ktype).ToList
        For Each k As keyword In rows
            Dim ids As List(Of Integer) = db.ExecuteStoreQuery(Of Integer)("SELECT ID FROM " & table & " WHERE fullpath = {0} AND filename = {1}", k.fullpath, k.filename).ToList
            If ids.Count = 1 AndAlso (Not k.remoteID.HasValue OrElse k.remoteID.Value <> ids(0)) Then
                If getRecordCountBySQL("keyword_remoteid_fix", "ID = " & k.ID) = 0 Then
                    ExecSQL("INSERT INTO keyword_remoteid_fix (ID, remoteID) VALUES ({0}, {1})", k.ID, If(k.remoteID.HasValue, CObj(k.remoteID.Value), Nothing))
                End If
                ExecSQL("UPDATE keyword SET remoteID = {0} WHERE ID = {1}", ids(0), k.ID)
            End If
        Next
    End Sub

    ''' <summary>Undoes doAdminKeywordRemoteIDFix: the kept ids are written back.</summary>
    Public Sub doUndoAdminKeywordFix()
        Try
            If Not doesTableExist("keyword_remoteid_fix") Then Exit Sub
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                Using cmd As New SqlCeCommand("SELECT ID, remoteID FROM keyword_remoteid_fix", conn)
                    Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                        While rdr.Read
                            ExecSQL("UPDATE keyword SET remoteID = {0} WHERE ID = {1}", If(IsDBNull(rdr("remoteID")), Nothing, rdr("remoteID")), rdr("ID"))
                        End While
                    End Using
                End Using
            End Using
            ExecSQL("DROP TABLE keyword_remoteid_fix")
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Module
