Imports System.IO
Imports System.Net
Imports Ionic.Zip
Imports Microsoft.Win32

Public Class Form1
    Private percentageDownloaded As Integer = 0
    Private WithEvents _zip As ZipFile
    Private bExtracting As Boolean = False
    Private extractErrors As New Collection
    Private extractFilename As String = ""
    Private extractEntriesTotal As Integer = 0
    Private extractEntriesCount As Integer = 0
    Private bypassDownloadUpdate As Boolean = False

    Private Shared Sub DirectoryCopy(ByVal sourceDirName As String, ByVal destDirName As String, ByVal copySubDirs As Boolean)
        Dim dir As DirectoryInfo = New DirectoryInfo(sourceDirName)
        If Not dir.Exists Then
            Throw New DirectoryNotFoundException _
                ("Source directory does not exist or could not be found: " & sourceDirName)
        End If
        Dim dirs As DirectoryInfo() = dir.GetDirectories
        If Not Directory.Exists(destDirName) Then
            Directory.CreateDirectory(destDirName)
        End If
        Dim files As FileInfo() = dir.GetFiles
        For Each fi As FileInfo In files
            Dim temppath As String = Path.Combine(destDirName, fi.Name)
            fi.CopyTo(temppath, False)
        Next fi
        If copySubDirs Then
            For Each subdir As DirectoryInfo In dirs
                Dim temppath As String = Path.Combine(destDirName, subdir.Name)
                DirectoryCopy(subdir.FullName, temppath, copySubDirs)
            Next subdir
        End If
    End Sub

    Private Function CreateTLSRegistryKey() As Boolean
        Dim basekey As String = Microsoft.Win32.Registry.LocalMachine.ToString
        Dim value As Int32 = 1
        Dim sysdefaultkeyname As String
        Dim schkeyname As String
        Dim keys As String() = {"SOFTWARE\Microsoft\.NETFramework\v4.0.30319"}
        Dim bFound As Boolean = False

        Try
            For Each key As String In keys
                If Not Registry.LocalMachine.OpenSubKey(key) Is Nothing Then
                    key = basekey & "\" & key
                    sysdefaultkeyname = "SystemDefaultTlsVersions"
                    schkeyname = "SchUseStrongCrypto"
                    If doesRegistryKeyValueExist(key, sysdefaultkeyname, value) = False Then
                        Microsoft.Win32.Registry.SetValue(key, sysdefaultkeyname, value, RegistryValueKind.DWord)
                        bFound = True
                    End If
                    If doesRegistryKeyValueExist(key, schkeyname, value) = False Then
                        Microsoft.Win32.Registry.SetValue(key, schkeyname, value, RegistryValueKind.DWord)
                        bFound = True
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
        Return bFound
    End Function

    Private Function IsProcessRunning(ByVal name As String) As Boolean
        IsProcessRunning = False
        For Each clsProcess As Process In Process.GetProcessesByName(name)
            If clsProcess.ProcessName.Equals(name) Then
                If Not clsProcess.Id.ToString.Equals(Process.GetCurrentProcess.Id.ToString) Then
                    IsProcessRunning = True
                End If
            End If
        Next
    End Function

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetDoubleBuffered(pnlStatus)
        lblStatus.Top = (Me.Height - (lblStatus.Height)) / 2 - 2
        pnlLogo.Width = pnlLogo.Height
        Me.TopMost = True
        Me.BringToFront()
        Me.TopMost = False
        If detectDPI() >= 168 Then
            PictureBox1.Image = My.Resources.ezfp
        End If
        CreateTLSRegistryKey()
    End Sub

    Private Function downloadRequiredUpdate(URL As String, localFile As String) As Boolean
        Dim bWasSuccessful As Boolean = False
        Dim response As HttpWebResponse
        Dim count As Integer
        Dim buffer(1024 * 64) As Byte
        Dim totalBytesRead As Double = 0

        Try
            Dim request As HttpWebRequest = HttpWebRequest.Create(URL)
            request.Referer = EZFPReferer
            request.UserAgent = EZFPUserAgent
            response = request.GetResponse()
            If request.HaveResponse Then
                If response.StatusCode = HttpStatusCode.OK Then
                    Using stream As Stream = response.GetResponseStream()
                        KillFiles(localFile)
                        Using fileStream As New FileStream(localFile, FileMode.Create)

                            Do
                                count = stream.Read(buffer, 0, buffer.Length)
                                If count <= 0 Then
                                    Exit Do
                                End If
                                totalBytesRead = totalBytesRead + count
                                If response.ContentLength > 0 Then
                                    percentageDownloaded = (totalBytesRead / response.ContentLength) * 100
                                End If
                                displayStatus("Downloading EazyFlixPix update: " & percentageDownloaded & "%")
                                pnlStatus.Refresh()

                                fileStream.Write(buffer, 0, count)

                            Loop

                            fileStream.Close()
                        End Using
                        stream.Close()
                    End Using
                    bWasSuccessful = True
                End If
            End If
        Catch ex As Exception
        End Try

        Return bWasSuccessful

    End Function

    Private Sub doValidateUpdateFile(updateZipFile As String)
        Dim flen As Long
        If System.IO.File.Exists(updateZipFile) Then
            flen = FileLen(updateZipFile)
            If flen < 1000000 Then
                KillFiles(updateZipFile)
            End If
        End If
    End Sub

    Private Sub tmrUpdate_Tick(sender As Object, e As EventArgs) Handles tmrUpdate.Tick
        tmrUpdate.Enabled = False

        Dim backupURL As String
        Dim zipFile As String = LocalAppDataFolder & "\ezfpclient_updates.zip"

        If bypassDownloadUpdate = False Then
            'Kill any errant download file
            KillFiles(zipFile)
            'Download update from EZFP main server
            downloadRequiredUpdate(My.Settings.UpdateServerURL & "eazyflixpix/ezfpclient_updates.zip", zipFile)
            doValidateUpdateFile(zipFile)
            'If failed to download the zip file, attempt backup server download
            If System.IO.File.Exists(zipFile) = False Then
                'Get the backup server URL
                backupURL = doGetBackupUpdateURL()
                If backupURL.Trim.Length > 0 Then
                    downloadRequiredUpdate(backupURL, zipFile)
                    doValidateUpdateFile(zipFile)
                End If
            End If
        Else
            downloadRequiredUpdate(My.Settings.UpdateServerURL & "eazyflixpix/ezfpclient_updates.zip", LocalAppDataFolder & "\tmpezfpclient_updates.zip")
            KillFiles(LocalAppDataFolder & "\tmpezfpclient_updates.zip")
        End If

        Try
            If System.IO.File.Exists(zipFile) Then
                bExtracting = True
                Me._zip = Ionic.Zip.ZipFile.Read(zipFile)
                extractEntriesTotal = Me._zip.Entries.Count

                For Each e1 As ZipEntry In Me._zip.Entries
                    Try
                        e1.Extract(LocalAppDataFolder & "\", ExtractExistingFileAction.OverwriteSilently)

                    Catch ex As Exception
                        If extractFilename.Trim.Length > 0 Then
                            If extractErrors.Contains(extractFilename) = False Then
                                extractErrors.Add(extractFilename, extractFilename)
                            End If
                        End If
                    End Try
                Next

                Me._zip.Dispose()
            End If

            If extractErrors.Count = 0 Then
                'Delete update zip file
                KillFiles(zipFile)
                'Call EZFP Util to see if all updates have been processed
                Me.execEZFPUtil()
            End If

        Catch ex As Exception
            extractErrors.Add("Unknown error", "ERROR101")

        End Try

        If extractErrors.Count > 0 Then
            Dim ex As String = ""
            Dim item As Object
            For Each item In extractErrors
                ex = ex & item.ToString & vbNewLine
            Next

            KillFiles(LocalAppDataFolder & "\" & "*.PendingOverwrite")
            MsgBox("Error extracting updates:" & vbNewLine &
                   ex & vbNewLine & vbNewLine &
                   "To manually update:" & vbNewLine &
                   "1) Close all running applications" & vbNewLine &
                   "2) Delete any *.PendingOverwrite files in your EazyFlixPix directory" & vbNewLine &
                   "3) Extract the updates in ezfpclient_updates.zip to your EazyFlixPix directory" & vbNewLine &
                   "4) Rename all *.tmp files to *.exe replacing any existing files", MsgBoxStyle.OkOnly, "EZFP Updater")

        End If

        Application.Exit()

    End Sub

    Private Sub displayStatus(s As String)
        lblStatus.Text = s
        lblStatus.Refresh()
        DoEvents()
    End Sub

    Private Sub execEZFP()
        If System.IO.File.Exists(Application.StartupPath & "\EazyFlixPix.exe") Then
            Dim startInfo As ProcessStartInfo = New ProcessStartInfo
            startInfo.FileName = AppDomain.CurrentDomain.BaseDirectory & "\EazyFlixPix.exe"
            startInfo.WindowStyle = ProcessWindowStyle.Normal
            System.Diagnostics.Process.Start(startInfo)
        End If
    End Sub

    Private Sub execEZFPUtil()
        If System.IO.File.Exists(Application.StartupPath & "\EZFPUtility.exe") Then
            Dim startInfo As ProcessStartInfo = New ProcessStartInfo
            startInfo.FileName = Application.StartupPath & "\EZFPUtility.exe"
            startInfo.WindowStyle = ProcessWindowStyle.Hidden
            startInfo.Verb = "runas"
            startInfo.Arguments = CStr(3)
            System.Diagnostics.Process.Start(startInfo)
        End If
    End Sub

    Public Function doGetBackupUpdateURL() As String
        doGetBackupUpdateURL = ""
        Try
            Dim formParameters As String = Now.ToString
            formParameters = Uri.EscapeDataString(formParameters)
            formParameters = "token=" & formParameters
            Dim encodedURL As String = (My.Settings.UpdateServerURL & "adminphp/get_backup_update_url")
            Dim httpRequest As System.Net.HttpWebRequest = DirectCast(WebRequest.Create(encodedURL), System.Net.HttpWebRequest)
            httpRequest.Referer = EZFPReferer
            httpRequest.UserAgent = EZFPUserAgent
            httpRequest.Method = "POST"
            httpRequest.ContentLength = formParameters.Length
            httpRequest.ContentType = "application/x-www-form-urlencoded"
            Using request_writer As New System.IO.StreamWriter(httpRequest.GetRequestStream)
                request_writer.Write(formParameters)
            End Using
            Dim responseData As String
            Using response As WebResponse = httpRequest.GetResponse
                Using response_reader As New System.IO.StreamReader(response.GetResponseStream)
                    responseData = response_reader.ReadToEnd
                End Using
            End Using
            If responseData.Trim.Length > 0 Then
                doGetBackupUpdateURL = responseData.Trim
            End If

        Catch ex As Exception


        End Try

    End Function

    Private Sub pnlStatus_Paint(sender As Object, e As PaintEventArgs) Handles pnlStatus.Paint
        Using b As Brush = New SolidBrush(Me.BackColor)
            e.Graphics.FillRectangle(b, e.ClipRectangle)
        End Using
        Using b As Brush = New SolidBrush(Color.White)
            e.Graphics.FillRectangle(b, 1, 0, CInt((e.ClipRectangle.Width - 2) * (percentageDownloaded / 100)), e.ClipRectangle.Height - 1)
        End Using
    End Sub

    Private Sub _zip_ExtractProgress(sender As Object, e As Ionic.Zip.ExtractProgressEventArgs) Handles _zip.ExtractProgress
        Select Case e.EventType
            Case ZipProgressEventType.Extracting_BeforeExtractEntry
                extractFilename = e.CurrentEntry.FileName
                extractEntriesCount += 1
                percentageDownloaded = (extractEntriesCount / extractEntriesTotal) * 100
                displayStatus("Extracting: " & e.CurrentEntry.FileName)
                pnlStatus.Refresh()
            Case ZipProgressEventType.Extracting_AfterExtractAll
        End Select
    End Sub

    Private Sub tmrInit_Tick(sender As Object, e As EventArgs) Handles tmrInit.Tick
        If Me.IsProcessRunning("EazyFlixPix") = True Then
            displayStatus("Waiting for EazyFlixPix to close...")
        Else
            tmrInit.Enabled = False
            doUpdateEZFP()
        End If
    End Sub

    Private Function detectDPI() As Single
        Using g As Graphics = Me.CreateGraphics
            detectDPI = g.DpiX
        End Using
    End Function

    Private Sub doUpdateEZFP()
        Dim bUpdate As Boolean = False
        Dim bCallEZFPUtil As Boolean = False

        If Me.IsProcessRunning("EazyFlixPix") = True Then
            Do While (Me.IsProcessRunning("EazyFlixPix") = True)
                MsgBox("Please close EazyFlixPix so it can be updated", MsgBoxStyle.OkOnly, "EZFP Updater")
            Loop
        End If

        LocalAppDataFolder = Application.StartupPath

        If Application.ExecutablePath.EndsWith("PriveVan.exe") Then
            'Check if an update is actually required
            If My.Application.CommandLineArgs.Count > 0 Then
                Select Case My.Application.CommandLineArgs(0).ToString
                    Case "-grantaccess"
                        bUpdate = False
                        bCallEZFPUtil = True
                    Case "-update"
                        bUpdate = True
                    Case "-updatelocal"
                        bUpdate = True
                        bypassDownloadUpdate = True
                    Case Else
                        bUpdate = False
                End Select
            Else
                bUpdate = False
            End If
        Else
            bUpdate = True
        End If

        If bUpdate = False Then
            If bCallEZFPUtil = True Then
                Me.execEZFPUtil()
            End If
            Application.Exit()
            Exit Sub
        End If

        'Trim trailing slash so it doesn't improperly drop the last folder when doing extract
        If LocalAppDataFolder.EndsWith("\") Then
            LocalAppDataFolder = Mid(LocalAppDataFolder, 1, LocalAppDataFolder.Length - 1)
        End If
        tmrUpdate.Enabled = True
    End Sub

End Class
