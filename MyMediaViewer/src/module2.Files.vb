Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

Partial Module module2

#Region "Variables"

    Public Const DEFAULT_VIDEO_FILE_TYPES As String = "3gp;asf;avi;divx;f4v;flv;m2ts;m4v;mov;mp4;mpg;mpeg;mkv;mts;ts;vob;webm;wmv"
    Public Const DEFAULT_IMAGE_FILE_TYPES As String = "bmp;gif;jpg;jpeg;png;tif;tiff;webp"

    Public LocalAppDataTempFolder As String = Application.StartupPath & "\temp"

    ''' <summary>
    ''' "*.jpg;*.png" as built by doUpdateEZFPImageFileTypes from the settings text.
    ''' </summary>
    Public EZFP_IMAGE_FILE_TYPES As String = "*." & DEFAULT_IMAGE_FILE_TYPES.Replace(";", ";*.")
    Public EZFP_VIDEO_FILE_TYPES As String = DEFAULT_VIDEO_FILE_TYPES
    ''' <summary>
    ''' Comma-separated words; pictures whose file name contains one of them are left out (setting "filteroutpic").
    ''' </summary>
    Public EZFP_IMAGE_FILTER As String = "thumb"
    Public EZFP_IS_DELETE_MEDIA As Boolean = False

    ''' <summary>
    ''' Command lines of the programs associated with a file, indexed by the number after "SYS:" in a menu item's tag.
    ''' </summary>
    Public g_AssociatedFile As New List(Of String)

    Private Const EZFP_INVALID_FILE_CHARS As String = "\/:*?""<>|"

    ' A full path plus the longest suffix the callers append ("_ezc.jpg", "_*.gif") stays under MAX_PATH (260).
    Private Const EZFP_MAX_FILENAME_LENGTH As Integer = 240

    ''' <summary>
    ''' copy = 1 and cut = 2 are stored in EZFPClipboardMediaFiles.operation.
    ''' </summary>
    Public Enum ezfpFileOperations
        none = 0
        copy = 1
        cut = 2
        move = 3
        paste = 4
        copyFromClipboard = 5
    End Enum

#End Region

#Region "Files"

    Public Sub KillOneFile(ByVal filename As String)
        Try
            If File.Exists(filename) Then File.Delete(filename)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub QuickWriteFile(sfile As String, data As String, Optional append As Boolean = False, Optional noBOM As Boolean = False)
        VideoThumbnailTools._QuickWriteFile(sfile, data, append, noBOM)
    End Sub

    ''' <summary>
    ''' Lists the files below path without stopping at folders that cannot be read.
    ''' </summary>
    Public Function SafeEnumerateFiles(ByVal path As String, ByVal searchPattern As String, ByVal searchOpt As SearchOption) As IEnumerable(Of String)
        Dim files As New List(Of String)
        Try
            files.AddRange(Directory.EnumerateFiles(path, searchPattern, SearchOption.TopDirectoryOnly))
        Catch ex As Exception

        End Try
        If searchOpt = SearchOption.AllDirectories Then
            Try
                For Each subdir As String In Directory.EnumerateDirectories(path)
                    files.AddRange(SafeEnumerateFiles(subdir, searchPattern, searchOpt))
                Next
            Catch ex As Exception

            End Try
        End If
        Return files
    End Function

    Public Function getTotalFileCountByDirectory(ByVal inDirectory As String) As Integer
        Return SafeEnumerateFiles(inDirectory, "*.*", SearchOption.AllDirectories).Count
    End Function

    ''' <summary>
    ''' Returns -1 when the file cannot be read.
    ''' </summary>
    Public Function GetFileSize(ByVal filename As String) As Long
        Try
            Return New FileInfo(filename).Length
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Public Function isStringADirectory(ByVal s As String) As Boolean
        Try
            Return Directory.Exists(s)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function isFileOfType(ByVal filename As String, ByVal fileTypes As String) As Boolean
        Dim ext As String = LCase(Path.GetExtension(filename)).Replace(".", "")
        If ext.Length = 0 Then Return False
        For Each typ As String In Split(LCase(fileTypes), ";")
            If typ.Replace("*", "").Replace(".", "").Trim = ext Then Return True
        Next
        Return False
    End Function

    Public Function isFileImage(ByVal filename As String) As Boolean
        Return isFileOfType(filename, EZFP_IMAGE_FILE_TYPES)
    End Function

    Public Function isFileVideo(ByVal filename As String) As Boolean
        Return isFileOfType(filename, EZFP_VIDEO_FILE_TYPES)
    End Function

    ''' <summary>
    ''' True when the file name contains one of the comma-separated words in filter, i.e. the picture is left out.
    ''' </summary>
    Public Function filterPic(ByVal filename As String, ByVal filter As String) As Boolean
        If IsNothing(filter) OrElse IsNothing(filename) Then Return False
        Dim fname As String = LCase(Path.GetFileName(filename))
        For Each word As String In Split(LCase(filter), ",")
            If word.Trim.Length > 0 AndAlso fname.Contains(word.Trim) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True for a file whose extension is in startIndex (".jpg", ...) and whose name is not filtered out by filterIndex.
    ''' </summary>
    Public Function filterFiles(ByVal chkFile As FileInfo, ByVal startIndex() As String, ByVal filterIndex() As String) As Boolean
        If Not filterVideoFilesForExtensionOnly(chkFile, startIndex) Then Return False
        Return Not filterPic(chkFile.Name, Join(filterIndex, ","))
    End Function

    Public Function filterVideoFilesForExtensionOnly(ByVal chkFile As FileInfo, ByVal startIndex() As String) As Boolean
        Return startIndex.Contains(chkFile.Extension, StringComparer.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Asks for a folder name and creates it in parentPath, which then holds the new folder's path.
    ''' </summary>
    Public Function createNewFolder(ByRef parentPath As String) As Boolean
        Dim newFolder As String = frmEZFPMessageBox.showEZFPInputBox("Enter a name for the new folder:", "New folder", "New folder")
        newFolder = stripInvalidFileChars(Trim(newFolder), False, False)
        If newFolder.Length = 0 Then Return False
        Try
            Dim newPath As String = addSlash(parentPath) & newFolder
            If Directory.Exists(newPath) Then
                frmEZFPMessageBox.showEZFPMsgBox("This folder already exists", MsgBoxStyle.Information, MsgBoxStyle.OkOnly)
                Return False
            End If
            Directory.CreateDirectory(newPath)
            parentPath = newPath
            Return True
        Catch ex As Exception
            frmEZFPMessageBox.showEZFPMsgBox("Unable to create folder" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns prefix plus a time stamp that no file in the folder starts with yet; the caller adds the extension.
    ''' </summary>
    Public Function createUniqueFilename(ByVal prefix As String, ByVal useGuid As Boolean) As String
        Dim folder As String = Path.GetDirectoryName(prefix & "x")
        Dim uniqueName As String
        Dim counter As Integer = 0
        Do
            If useGuid Then
                uniqueName = prefix & Guid.NewGuid.ToString("N")
            Else
                uniqueName = prefix & If(prefix.EndsWith("\") OrElse prefix.Length = 0, "", "_") & generateDateTimeStamp() & If(counter > 0, "_" & counter, "")
            End If
            counter += 1
        Loop While Directory.Exists(folder) AndAlso Directory.GetFiles(folder, Path.GetFileName(uniqueName) & ".*").Length > 0
        Return uniqueName
    End Function

    ''' <summary>
    ''' Returns filename, or the first of "name (1).ext", "name (2).ext", ... (" - Copy (n)" with useCopySuffix) that does not exist.
    ''' </summary>
    Public Function ensureUniqueDownloadFileName(ByVal filename As String, Optional ByVal useCopySuffix As Boolean = False) As String
        If Not File.Exists(filename) Then Return filename
        Dim folder As String = addSlash(Path.GetDirectoryName(filename))
        Dim name As String = Path.GetFileNameWithoutExtension(filename)
        Dim ext As String = Path.GetExtension(filename)
        Dim n As Integer = 0
        Dim newName As String
        Do
            n += 1
            newName = folder & name & If(useCopySuffix, " - Copy (" & n & ")", " (" & n & ")") & ext
        Loop While File.Exists(newName)
        Return newName
    End Function

    Public Function ensureFileNameLength(ByVal filename As String) As String
        If IsNothing(filename) OrElse filename.Length <= EZFP_MAX_FILENAME_LENGTH Then Return filename
        Return filename.Substring(0, EZFP_MAX_FILENAME_LENGTH)
    End Function

    Public Function getInvalidFileChars() As String
        Return EZFP_INVALID_FILE_CHARS
    End Function

    Public Function hasInvalidFileChars(ByVal s As String) As Boolean
        If IsNothing(s) Then Return False
        Return s.IndexOfAny(EZFP_INVALID_FILE_CHARS.ToCharArray) >= 0 OrElse s.Any(Function(c) AscW(c) < 32)
    End Function

    ''' <summary>
    ''' Removes the characters a file name cannot hold, optionally also spaces and periods.
    ''' </summary>
    Public Function stripInvalidFileChars(ByVal s As String, ByVal stripSpaces As Boolean, ByVal stripPeriods As Boolean) As String
        If IsNothing(s) Then Return ""
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In s
            If EZFP_INVALID_FILE_CHARS.Contains(c) OrElse AscW(c) < 32 Then Continue For
            If stripSpaces AndAlso c = " "c Then Continue For
            If stripPeriods AndAlso c = "."c Then Continue For
            sb.Append(c)
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Cleans a name typed by the user (category, playlist, saved search, slideshow): quotes and file name
    ''' characters are removed and the result trimmed; allowPathChars keeps \ and : for folder paths.
    ''' </summary>
    Public Function stripInvalidChars(ByVal s As String, Optional ByVal allowPathChars As Boolean = False) As String
        If IsNothing(s) Then Return ""
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In s
            If c = "'"c OrElse c = """"c OrElse AscW(c) < 32 Then Continue For
            If EZFP_INVALID_FILE_CHARS.Contains(c) AndAlso Not (allowPathChars AndAlso (c = "\"c OrElse c = ":"c)) Then Continue For
            sb.Append(c)
        Next
        Return sb.ToString.Trim
    End Function

    ''' <summary>
    ''' Writes the bytes or text of a built-in resource to filename, replacing any existing file.
    ''' </summary>
    Public Sub exportFileToProgramDirectory(ByVal filename As String, ByVal resource As Object)
        Try
            If TypeOf resource Is Byte() Then
                File.WriteAllBytes(filename, CType(resource, Byte()))
            Else
                File.WriteAllText(filename, CStr(resource))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the image of a mediaart row to targetFile, by default the temp copy "mediaart[ID].jpg".
    ''' </summary>
    Public Sub extractMediaArtToFile(ByVal ID As Integer, ByVal overwrite As Boolean, ByVal targetFile As String)
        Try
            If targetFile.Trim.Length = 0 Then targetFile = LocalAppDataTempFolder & "\mediaart" & ID & ".jpg"
            If File.Exists(targetFile) AndAlso Not overwrite Then Exit Sub
            Dim img As Byte() = db.ExecuteStoreQuery(Of Byte())("SELECT img FROM mediaart WHERE ID = {0}", ID).FirstOrDefault
            If Not IsNothing(img) Then File.WriteAllBytes(targetFile, img)
        Catch ex As Exception

        End Try
    End Sub

    Public Function getFileMd5Hash(ByVal filename As String) As String
        Try
            Using md5 As New System.Security.Cryptography.MD5CryptoServiceProvider
                Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Return BitConverter.ToString(md5.ComputeHash(fs)).Replace("-", "").ToLower
                End Using
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' MD5 of the file computed by certutil; "" when the program cannot be run or gives no hash.
    ''' </summary>
    Public Function Md5CheckSumByProcess(ByVal filename As String) As String
        Try
            Dim psi As New ProcessStartInfo("certutil", "-hashfile """ & filename & """ MD5")
            psi.UseShellExecute = False
            psi.CreateNoWindow = True
            psi.RedirectStandardOutput = True
            Using p As Process = Process.Start(psi)
                Dim output As String = p.StandardOutput.ReadToEnd
                p.WaitForExit()
                For Each line As String In Split(output.Replace(vbCr, ""), vbLf)
                    Dim h As String = line.Replace(" ", "").Trim.ToLower
                    If h.Length = 32 AndAlso Regex.IsMatch(h, "^[0-9a-f]{32}$") Then Return h
                Next
            End Using
        Catch ex As Exception

        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Description of an executable (custom players, image viewers); ldescription stays Nothing when it cannot be read.
    ''' </summary>
    Public Function getExeFileInfo(ByVal exename As String) As FileExeInfo
        Dim info As New FileExeInfo
        Try
            If File.Exists(exename) Then
                Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(exename)
                info.ldescription = If(fvi.FileDescription, "").Trim
                If info.ldescription.Length = 0 Then info.ldescription = Path.GetFileNameWithoutExtension(exename)
            End If
        Catch ex As Exception
            info.ldescription = Nothing
        End Try
        Return info
    End Function

    ''' <summary>
    ''' Registers EazyFlixPix ("-open" with the file) for every video file type; makeDefault also makes it the default program.
    ''' </summary>
    Public Sub doCreateEZFPFileAssociations(Optional ByVal makeDefault As Boolean = False)
        Const progId As String = "EazyFlixPix.video"
        Try
            Using cmdKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Classes\" & progId & "\shell\open\command")
                cmdKey.SetValue("", """" & Application.ExecutablePath & """ -open ""%1""")
            End Using
            For Each typ As String In Split(EZFP_VIDEO_FILE_TYPES.Replace(" ", "").Replace(".", "").Replace("*", ""), ";")
                If typ.Length = 0 Then Continue For
                Using extKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Classes\." & LCase(typ))
                    Using openWith As RegistryKey = extKey.CreateSubKey("OpenWithProgids")
                        openWith.SetValue(progId, "")
                    End Using
                    If makeDefault Then extKey.SetValue("", progId)
                End Using
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Renames the file shown in frmMediaInfo on the thread that owns the form's controls.
    ''' </summary>
    Public Sub doInvokeRenameFile()
        frmMediaInfo.BeginInvoke(New MethodInvoker(Sub()
                                                       Dim wasDifferentThread As Boolean = runOnDifferentThread
                                                       runOnDifferentThread = False
                                                       Try
                                                           frmMediaInfo.doUpdateData(1, frmMediaInfo.txtFilename.Text)
                                                       Finally
                                                           runOnDifferentThread = wasDifferentThread
                                                       End Try
                                                   End Sub))
    End Sub

    Public Sub CopyImageFileToClipboard(ByVal filename As String)
        Try
            Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read)
                Using img As Image = Image.FromStream(fs)
                    Clipboard.SetImage(New Bitmap(img))
                End Using
            End Using
        Catch ex As Exception

        End Try
    End Sub

    Public Sub copyTextToClipboard(ByVal s As String)
        Try
            If IsNothing(s) OrElse s.Length = 0 Then
                Clipboard.Clear()
            Else
                Clipboard.SetText(s)
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Strings, numbers and time"

    ''' <summary>
    ''' Keeps letters and digits only, so the result can be used as an element id. The old logic
    ''' ("useoldstripcharacters") keeps ASCII letters and digits only.
    ''' </summary>
    Public Function stripCharacters(ByVal s As String) As String
        If IsNothing(s) Then Return ""
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In s
            If EZFP_USEOLDASCIICHARACTERLOGIC Then
                If (c >= "a"c AndAlso c <= "z"c) OrElse (c >= "A"c AndAlso c <= "Z"c) OrElse (c >= "0"c AndAlso c <= "9"c) Then sb.Append(c)
            ElseIf Char.IsLetterOrDigit(c) Then
                sb.Append(c)
            End If
        Next
        Return sb.ToString
    End Function

    Public Function stripTags(ByVal html As String) As String
        If IsNothing(html) Then Return ""
        Return Regex.Replace(html, "<[^>]*>", "")
    End Function

    Public Function safeSubstring(ByVal s As String, ByVal startIndex As Integer, ByVal length As Integer) As String
        If IsNothing(s) OrElse startIndex >= s.Length Then Return ""
        If startIndex + length > s.Length Then length = s.Length - startIndex
        Return s.Substring(startIndex, length)
    End Function

    Public Function RightS(ByVal s As String, ByVal length As Integer) As String
        Return Strings.Right(If(s, ""), length)
    End Function

    Public Function properCase(ByVal s As String) As String
        Return StrConv(If(s, ""), VbStrConv.ProperCase)
    End Function

    Public Function ReplaceCaseInsensitive(ByVal s As String, ByVal find As String, ByVal replacement As String) As String
        If IsNothing(s) OrElse String.IsNullOrEmpty(find) Then Return s
        Return Regex.Replace(s, Regex.Escape(find), If(replacement, "").Replace("$", "$$"), RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Splits s into pieces of at most size characters (config values and slideshow rows have a length limit).
    ''' </summary>
    Public Function splitStringIntoList(ByVal s As String, ByVal size As Integer) As List(Of String)
        Dim l As New List(Of String)
        If IsNothing(s) Then Return l
        For i As Integer = 0 To s.Length - 1 Step size
            l.Add(s.Substring(i, Math.Min(size, s.Length - i)))
        Next
        Return l
    End Function

    Public Function ArrayListContainsIgnoreCase(ByVal list As IEnumerable, ByVal s As String) As Boolean
        For Each item As Object In list
            If String.Equals(CStr(item), s, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Public Sub cloneGenericList(ByVal source As IList, ByVal target As IList)
        If IsNothing(source) OrElse IsNothing(target) Then Exit Sub
        ' A clone: the target becomes a copy of the source (frmMain.SetFilterValues restores the full list this way).
        target.Clear()
        For Each item As Object In source
            target.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' Orders the dictionary by key (cmd 0) or by value (cmd 1).
    ''' </summary>
    Public Sub sortDictionaryIntegerofString(ByRef dict As Dictionary(Of String, Integer), ByVal cmd As Integer, ByVal sortDescending As Boolean)
        Dim sorted As IEnumerable(Of KeyValuePair(Of String, Integer))
        If cmd = 1 Then
            sorted = If(sortDescending, dict.OrderByDescending(Function(kvp) kvp.Value), dict.OrderBy(Function(kvp) kvp.Value))
        Else
            sorted = If(sortDescending, dict.OrderByDescending(Function(kvp) kvp.Key, StringComparer.CurrentCultureIgnoreCase), dict.OrderBy(Function(kvp) kvp.Key, StringComparer.CurrentCultureIgnoreCase))
        End If
        dict = sorted.ToDictionary(Function(kvp) kvp.Key, Function(kvp) kvp.Value)
    End Sub

    ''' <summary>
    ''' True for Nothing, DBNull and blank text.
    ''' </summary>
    Public Function isNull(ByVal o As Object) As Boolean
        If IsNothing(o) OrElse IsDBNull(o) Then Return True
        If TypeOf o Is String AndAlso CStr(o).Trim.Length = 0 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Leaves only the digits of s and a leading minus sign.
    ''' </summary>
    Public Sub validateStringIsNumber(ByRef s As String)
        If IsNothing(s) Then Exit Sub
        Dim digits As String = New String(s.Where(Function(c) Char.IsDigit(c)).ToArray)
        s = If(s.Trim.StartsWith("-"), "-", "") & digits
    End Sub

    ''' <summary>
    ''' Random whole number from 0 to maxValue - 1, or from 1 to maxValue with oneBased.
    ''' </summary>
    Public Function getRnd(ByVal maxValue As Integer, Optional ByVal oneBased As Boolean = False) As Integer
        Randomize()
        If oneBased Then
            Return CInt(Int(maxValue * Rnd())) + 1
        End If
        Return CInt(Int(maxValue * Rnd()))
    End Function

    ''' <summary>
    ''' 1536 gives "1.50 KB".
    ''' </summary>
    Public Function convertNumbertoData(ByVal value As Double) As String
        Return ToFileSize(value)
    End Function

    ''' <summary>
    ''' Reverse of convertNumbertoData: "1.50 KB" gives 1536.
    ''' </summary>
    Public Function convertDataToNumber(ByVal s As String) As Long
        Dim units As String() = {"BYTES", "KB", "MB", "GB", "TB", "PB"}
        Dim t As String = UCase(Trim(If(s, "")))
        Dim factor As Double = 1
        For i As Integer = units.Length - 1 To 0 Step -1
            If t.EndsWith(units(i)) Then
                factor = Math.Pow(1024, i)
                t = t.Substring(0, t.Length - units(i).Length).Trim
                Exit For
            End If
        Next
        If t.EndsWith("B") Then t = t.Substring(0, t.Length - 1).Trim
        t = t.Replace(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")
        Dim n As Double
        If Not Double.TryParse(t, n) Then Return 0
        Return CLng(n * factor)
    End Function

    ''' <summary>
    ''' Version text "4.5" as a number in the current culture, where the decimal separator may be a comma.
    ''' </summary>
    Public Function replacePeriodWithNumberSeparator(ByVal s As String) As String
        Return If(s, "").Replace(".", Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
    End Function

    ''' <summary>
    ''' 83 gives "00:01:23" with showHours, "1:23" without (hours appear once there are any);
    ''' addMilliseconds appends ".000".
    ''' </summary>
    Public Function convertSecondsToDuration(ByVal seconds As Integer, Optional ByVal showHours As Boolean = True, Optional ByVal addMilliseconds As Boolean = False) As String
        If seconds < 0 Then seconds = 0
        Dim ts As TimeSpan = TimeSpan.FromSeconds(seconds)
        Dim hours As Integer = CInt(Math.Floor(ts.TotalHours))
        Dim duration As String
        If showHours Then
            duration = hours.ToString("00") & ":" & ts.Minutes.ToString("00") & ":" & ts.Seconds.ToString("00")
        ElseIf hours > 0 Then
            duration = hours & ":" & ts.Minutes.ToString("00") & ":" & ts.Seconds.ToString("00")
        Else
            duration = ts.Minutes & ":" & ts.Seconds.ToString("00")
        End If
        If addMilliseconds Then duration &= ".000"
        Return duration
    End Function

    ''' <summary>
    ''' "01:23:45", "1:23" or "83" as seconds; a fraction after "." is dropped.
    ''' </summary>
    Public Function convertDurationToSeconds(ByVal duration As String) As Integer
        Dim total As Integer = 0
        Try
            Dim t As String = Trim(If(duration, ""))
            If t.Contains(".") Then t = t.Substring(0, t.IndexOf("."))
            For Each part As String In Split(t, ":")
                total = total * 60 + CInt(Val(part))
            Next
        Catch ex As Exception
            total = 0
        End Try
        Return total
    End Function

    ''' <summary>
    ''' Now as "yyyyMMddHHmmssfff", usable in file and folder names.
    ''' </summary>
    Public Function generateDateTimeStamp() As String
        Return Now.ToString("yyyyMMddHHmmssfff")
    End Function

    ''' <summary>
    ''' Decrypts text with the program's string key.
    ''' </summary>
    Public Function decodeString(ByVal s As String) As String
        Try
            Return CStr(GPrMeHgWJgYbWwrwGsdHpAbeC(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, s))
        Catch ex As Exception
            Return ""
        End Try
    End Function

#End Region

End Module
