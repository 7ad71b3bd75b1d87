' Builds the JSON list of child nodes for a lazily expanded folder tree in the video-folders-only
' view, and writes it to vidfoldersource.json in the local temp folder. When a folder node is
' expanded, both routines find the entries under it in the cached complete folder list and merge
' them through doCombineFolders. Each result is stored in the shared subfolderDirList as the path,
' then UDELIM, then a has-subfolders flag, and that list is then serialized. The current routine
' hands off to the older one when the settings checkbox is ticked. Expanding EZFP_ROOT_FOLDER also
' calls doBuildFolderWebPage after the file is written.
Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements module2.FormSnapToggleFullScreen


    Public Sub videoFoldersOnly_doFolderVidExpandedOLD(activeNode As String, mtype As Integer)  'process selected root folder that contains all of the user's specified media folders


        ' For the "Video Folders" node the cache is not rebuilt: whatever subfolderDirList already
        ' holds is emitted, with full paths as titles.
        If Not activeNode = "Video Folders" Then
            gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList.Clear()
            Dim subfolderDirs As ArrayList = New ArrayList()
            For Each s As String In gEZFP_MediaFolderCache.videoFoldersOnly_completefolderList
                ' The prefix test ignores case and appends a separator, so expanding D:\Media
                ' matches D:\Media\Films but not D:\Media2. Duplicate relative names are also
                ' compared ignoring case.
                If (LCase(s).StartsWith(LCase(activeNode & If(activeNode.EndsWith("\") OrElse activeNode.EndsWith("/"), "", "\")))) Then
                    Dim subf As String = Replace(s, activeNode & If(activeNode.EndsWith("\"), "", "\"), "", 1, -1, CompareMethod.Text)
                    If subf.Trim.Length > 0 AndAlso Not ArrayListContainsIgnoreCase(subfolderDirs, subf) Then
                        subfolderDirs.Add(subf)
                    End If
                End If
            Next
            ' With mtype 2, a node that has exactly one descendant entry gets no merged entries.
            ' The list then stays empty and falls through to GetFolderDirectories below.
            If subfolderDirs.Count = 1 And mtype.Equals(2) = True Then
                subfolderDirs.Clear()
            Else
                subfolderDirs = doCombineFolders(subfolderDirs, activeNode)

                For Each sf As Object In subfolderDirs
                    ' Relative results are made absolute under activeNode, while rooted ones pass
                    ' through unchanged. The trailing 1 or 0 records doesFolderHaveSubFolders and
                    ' later decides the lazy attribute.
                    sf = If(System.IO.Path.IsPathRooted(sf), sf, activeNode & If(activeNode.EndsWith("\"), "", "\") & sf)
                    gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList.Add(sf & UDELIM & If(doesFolderHaveSubFolders(sf, mtype), "1", "0"))
                Next
            End If

            If gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList.Count = 0 Then
                ' This is the fallback when nothing from the cache applies: the same shared list
                ' is filled straight from activeNode.
                GetFolderDirectories(activeNode, gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList, 0)
            End If
            gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList.Sort()
        End If
        Dim sFolder As String = ""
        Dim nName As String = ""
        Dim nID As String = ""
        Dim sb As New System.Text.StringBuilder
        If gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList.Count > 0 Then
            For Each itm As String In gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList
                Dim itms() As String = Split(itm, UDELIM)
                sFolder = itms(0)

                ' A trailing separator is dropped except on a drive root. For example, D:\Films\
                ' becomes D:\Films, but D:\ stays as it is.
                If sFolder.EndsWith("\") And Not isFolderRootDrive(sFolder) Then
                    sFolder = sFolder.Substring(0, sFolder.Length - 1)

                End If
                ' Each object is left open and closed only when the next one starts, or after the
                ' loop. Two entries yield "[{ ... }, { ... } ]".
                If sb.Length > 0 Then sb.Append(" }, ")
                nName = Replace(sFolder, "\", "\\", 1, -1, CompareMethod.Binary)
                ' Below the root, an ID already in gFolderNodeIDs is reused so keys match earlier
                ' nodes. At the root, the key is always derived by stripCharacters.
                If Not activeNode = EZFP_ROOT_FOLDER Then
                    If gFolderNodeIDs.ContainsKey(sFolder) Then
                        nID = gFolderNodeIDs(sFolder)
                    Else
                        nID = stripCharacters(sFolder)
                    End If
                Else
                    nID = stripCharacters(sFolder)
                End If

                ' Backslashes are doubled so the path is valid inside a JSON string. Below "Video
                ' Folders", the title is the path relative to activeNode.
                sb.Append("{ ""key"": """ & nID & """, ""title"": """ & If(activeNode = "Video Folders", nName, Replace(sFolder.Replace(If(activeNode.EndsWith("\"), activeNode, activeNode & "\"), ""), "\", "\\", 1, -1, CompareMethod.Binary)) & """, ""tooltip"": """ & nName & """, ""folder"": true")

                sb.Append(",  ""extraClasses"": ""ezfpcustomfolder ezfpselect ezfpfolderonlyview""")
                ' A flag of 1 marks the node lazy, so the tree asks for its children on expansion.
                If CInt(itms(1)) > 0 Then sb.Append(", ""lazy"": true")
            Next
        End If
        If sb.Length > 0 Then sb.Append(" } ")
        ' The file is written even when nothing was found, giving "[]".
        QuickWriteFile(LocalAppDataTempFolder & "\vidfoldersource.json", "[" & sb.ToString() & "]", False, False)
        If activeNode.Equals(EZFP_ROOT_FOLDER) Then
            doBuildFolderWebPage(mtype, True)
        End If
    End Sub

    ''' <summary>
    ''' Returns an HTML span holding the drive's volume label, or an empty string if querying the
    ''' drive throws. Double quotes are removed because the span is embedded in a JSON string.
    ''' </summary>
    Private Function getRootFolderVolumeLabel(ByVal rFolder As String) As String
        Dim ans As String = ""
        Try
            Dim d As System.IO.DriveInfo = My.Computer.FileSystem.GetDriveInfo(rFolder)
            ans = "<span class='ezvlabel'>(" & d.VolumeLabel.Replace("""", "") & ")</span>"
        Catch ex As Exception

        End Try
        Return ans
    End Function
    Public Sub videoFoldersOnly_doFolderVidExpanded(activeNode As String, mtype As Integer)  'process selected root folder that contains all of the user's specified media folders
        ' The settings checkbox routes every call to the older logic instead.
        If frmSettings.chkUseOldFolderLogic.Checked Then
            videoFoldersOnly_doFolderVidExpandedOLD(activeNode, mtype)
            Exit Sub
        End If
        Dim sFolder As String = ""
        Dim nName As String = ""
        Dim nID As String = ""


        Dim sb As New System.Text.StringBuilder
        ' At the top level, one node is emitted per distinct drive root of the cached folders,
        ' rather than one per folder. The cache is read as left there, and in this file only the
        ' other branch fills it.
        If activeNode = "Video Folders" Then

            Dim rootFolders As ArrayList = New ArrayList()
            If gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList.Count > 0 Then
                For Each itm As String In gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList
                    Dim itms() As String = Split(itm, UDELIM)
                    sFolder = itms(0)
                    ' For example, C:\Movies\A and C:\Shows both reduce to C:\, so only one C:\
                    ' node is added. Contains compares case-sensitively.
                    If Not rootFolders.Contains(System.IO.Path.GetPathRoot(sFolder)) Then
                        rootFolders.Add(System.IO.Path.GetPathRoot(sFolder))
                    End If
                Next

            End If
            If rootFolders.Count > 0 Then
                rootFolders.Sort()
                For Each itm As String In rootFolders
                    sFolder = itm
                    If sb.Length > 0 Then sb.Append(" }, ")
                    Dim vLabel As String = getRootFolderVolumeLabel(sFolder)
                    nName = Replace(sFolder, "\", "\\", 1, -1, CompareMethod.Binary)
                    nID = stripCharacters(sFolder)
                    ' The volume label span is appended to the title only, so the key and tooltip
                    ' stay plain paths.
                    sb.Append("{ ""key"": """ & nID & """, ""title"": """ & nName & vLabel & """, ""tooltip"": """ & nName & """, ""folder"": true")
                    sb.Append(",  ""extraClasses"": ""ezfpcustomfolder ezfpselect ezfpfolderonlyview""")
                    ' Drive nodes are always lazy, so their contents are loaded by a later call
                    ' with the drive as activeNode.
                    sb.Append(", ""lazy"": true")
                Next
            End If
        Else
            ' This branch rebuilds the cache like the older routine, except that the mtype 2
            ' single-entry case is not special.
            gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList.Clear()
            Dim subfolderDirs As ArrayList = New ArrayList()
            For Each s As String In gEZFP_MediaFolderCache.videoFoldersOnly_completefolderList
                If (LCase(s).StartsWith(LCase(activeNode & If(activeNode.EndsWith("\") OrElse activeNode.EndsWith("/"), "", "\")))) Then
                    Dim subf As String = Replace(s, activeNode & If(activeNode.EndsWith("\"), "", "\"), "", 1, -1, CompareMethod.Text)
                    If subf.Trim.Length > 0 AndAlso Not ArrayListContainsIgnoreCase(subfolderDirs, subf) Then
                        subfolderDirs.Add(subf)
                    End If
                End If
            Next
            subfolderDirs = doCombineFolders(subfolderDirs, activeNode)

            For Each sf As Object In subfolderDirs
                sf = If(System.IO.Path.IsPathRooted(sf), sf, activeNode & If(activeNode.EndsWith("\"), "", "\") & sf)
                gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList.Add(sf & UDELIM & If(doesFolderHaveSubFolders(sf, mtype), "1", "0"))
            Next

            If gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList.Count = 0 Then
                GetFolderDirectories(activeNode, gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList, 0)
            End If
            gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList.Sort()
            If gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList.Count > 0 Then
                For Each itm As String In gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList
                    Dim itms() As String = Split(itm, UDELIM)
                    sFolder = itms(0)
                    If sFolder.EndsWith("\") And Not isFolderRootDrive(sFolder) Then
                        sFolder = sFolder.Substring(0, sFolder.Length - 1)
                    End If

                    If sb.Length > 0 Then sb.Append(" }, ")
                    nName = Replace(sFolder, "\", "\\", 1, -1, CompareMethod.Binary)
                    If Not activeNode = EZFP_ROOT_FOLDER Then
                        If gFolderNodeIDs.ContainsKey(sFolder) Then
                            nID = gFolderNodeIDs(sFolder)
                        Else
                            nID = stripCharacters(sFolder)
                        End If
                    Else
                        nID = stripCharacters(sFolder)
                    End If

                    ' This strips the expanded node's path before escaping. For example, with
                    ' activeNode D:\Media, D:\Media\Films\HD becomes Films\HD and then Films\\HD
                    ' in the JSON. The replacement here is case-sensitive.
                    sFolder = sFolder.Replace(If(activeNode.EndsWith("\"), activeNode, activeNode & "\"), "")
                    sFolder = sFolder.Replace("\", "\\")
                    sb.Append("{ ""key"": """ & nID & """, ""title"": """ & sFolder & """, ""tooltip"": """ & nName & """, ""folder"": true")
                    sb.Append(",  ""extraClasses"": ""ezfpcustomfolder ezfpselect ezfpfolderonlyview""")
                    If CInt(itms(1)) > 0 Then sb.Append(", ""lazy"": true")
                Next
            End If
        End If


        If sb.Length > 0 Then sb.Append(" } ")
        QuickWriteFile(LocalAppDataTempFolder & "\vidfoldersource.json", "[" & sb.ToString() & "]", False, False)
        ' The page rebuild happens only for the root folder, after the JSON file exists.
        If activeNode.Equals(EZFP_ROOT_FOLDER) Then
            doBuildFolderWebPage(mtype, True)
        End If
    End Sub
End Class
