Imports System.IO
Imports System.Security.Cryptography
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports System.Xml.Serialization

Partial Module module1
    Public Sub doSetInternetContentBrowserHistory()
        Try

            Using DES As New DESCryptoServiceProvider()
                'A 64 bit key and IV is required for this provider.
                'Set secret key For DES algorithm.
                DES.Key = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                'Set initialization vector.
                DES.IV = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)

                'Create a file stream to write the encrypted file.
                Using fStream As New FileStream(ezfpCacheFolder & "\icb.bin", FileMode.Create)
                    'Create a DES encryptor from the DES instance.
                    Using encryptor As ICryptoTransform = DES.CreateEncryptor()
                        'Create crypto stream set to write and do a
                        'DES encryption transform on outgoing bytes.
                        Using encryptStream As Stream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Write)
                            Dim formatter As New BinaryFormatter
                            formatter.Serialize(encryptStream, g_InternetContentBrowserHistory)
                        End Using
                    End Using
                    fStream.Close()
                End Using
            End Using

        Catch ex As Exception
        End Try

    End Sub
    Public Sub doGetInternetContentBrowserHistory()
        If File.Exists(ezfpCacheFolder & "\icb.bin") Then
            Try
                Using DES As New DESCryptoServiceProvider()

                    'A 64 bit key and IV is required for this provider.
                    'Set secret key For DES algorithm.
                    DES.Key = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    'Set initialization vector.
                    DES.IV = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)

                    'Create a file stream To read the encrypted file back.
                    Using fStream As New FileStream(ezfpCacheFolder & "\icb.bin", FileMode.Open)

                        'Create a DES decryptor from the DES instance.
                        Using encryptor As ICryptoTransform = DES.CreateDecryptor()
                            'Create crypto stream set to read And do a
                            'DES decryption transform on incoming bytes.
                            Using encryptStream As Stream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Read)
                                Dim formatter As New BinaryFormatter
                                formatter.Binder = New CacheSerializationBinder
                                g_InternetContentBrowserHistory = CType(formatter.Deserialize(encryptStream), InternetContentBrowserHistory)
                            End Using
                        End Using
                        fStream.Close()
                    End Using
                End Using
            Catch ex As Exception
                'clean up the cache file
                If (File.Exists(ezfpCacheFolder & "\icb.bin")) Then
                    File.Delete(ezfpCacheFolder & "\icb.bin")
                End If
            End Try
        End If

        If IsNothing(g_InternetContentBrowserHistory.selectedFolder) Then g_InternetContentBrowserHistory.selectedFolder = ""

        If IsNothing(g_InternetContentBrowserHistory.lasturl) Then g_InternetContentBrowserHistory.lasturl = ""

        If IsNothing(g_InternetContentBrowserHistory.urlHistory) Then g_InternetContentBrowserHistory.urlHistory = New Collection()
        If IsNothing(g_InternetContentBrowserHistory.folders) Then g_InternetContentBrowserHistory.folders = New Dictionary(Of String, String)()
        If IsNothing(g_InternetContentBrowserHistory.downloadFilesList) Then g_InternetContentBrowserHistory.downloadFilesList = New Dictionary(Of String, RequestState)()

        'reset all the downloading to completed
        If Not IsNothing(g_InternetContentBrowserHistory.downloadFilesList) Then
            For Each st As RequestState In g_InternetContentBrowserHistory.downloadFilesList.Values.ToList
                Select Case st.status
                Case RequestState.ezfpFileDownloadStatus.downloading, _
                     RequestState.ezfpFileDownloadStatus.resuming, _
                     RequestState.ezfpFileDownloadStatus.connecting
                    doUpdateRequestState(st, RequestState.ezfpFileDownloadStatus.completed)
                End Select
            Next
        End If

    End Sub

    Public Sub doSetVideoFolderCache()
        If g_vidFolderCount.Count = 0 Then
            If File.Exists(ezfpCacheFolder & "\vfcache.bin") Then
                File.Delete(ezfpCacheFolder & "\vfcache.bin")
            End If
            Exit Sub
        End If

        Try
            Using DES As New DESCryptoServiceProvider()

                'A 64 bit key and IV is required for this provider.
                'Set secret key For DES algorithm.
                DES.Key = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                'Set initialization vector.
                DES.IV = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)

                'Create a file stream to write the encrypted file.
                Using fStream As New FileStream(ezfpCacheFolder & "\vfcache.bin", FileMode.Create)
                    'Create a DES encryptor from the DES instance.
                    Using encryptor As ICryptoTransform = DES.CreateEncryptor()
                        'Create crypto stream set to write and do a
                        'DES encryption transform on outgoing bytes.
                        Using encryptStream As Stream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Write)
                            Dim formatter As New BinaryFormatter
                            formatter.Serialize(encryptStream, g_vidFolderCount)
                        End Using
                    End Using
                    fStream.Close()
                End Using
            End Using
        Catch ex As Exception
            If File.Exists(ezfpCacheFolder & "\vfcache.bin") Then
                File.Delete(ezfpCacheFolder & "\vfcache.bin")
            End If
        End Try

    End Sub
    Public Sub doGetVideoFolderCache()
        If File.Exists(ezfpCacheFolder & "\vfcache.bin") Then
            Try
                Using DES As New DESCryptoServiceProvider()

                    'A 64 bit key and IV is required for this provider.
                    'Set secret key For DES algorithm.
                    DES.Key = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    'Set initialization vector.
                    DES.IV = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)

                    'Create a file stream To read the encrypted file back.
                    Using fStream As New FileStream(ezfpCacheFolder & "\vfcache.bin", FileMode.Open)
                        'Create a DES decryptor from the DES instance.
                        Using encryptor As ICryptoTransform = DES.CreateDecryptor()
                            'Create crypto stream set to read And do a
                            'DES decryption transform on incoming bytes.
                            Using encryptStream As Stream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Read)
                                Dim formatter As New BinaryFormatter
                                formatter.Binder = New CacheSerializationBinder
                                g_vidFolderCount = CType(formatter.Deserialize(encryptStream), Dictionary(Of String, ezfpFolderCntParams))
                            End Using
                        End Using
                        fStream.Close()
                    End Using
                End Using

            Catch ex As Exception
                If File.Exists(ezfpCacheFolder & "\vfcache.bin") Then
                    File.Delete(ezfpCacheFolder & "\vfcache.bin")
                End If
            End Try
        End If
    End Sub

    Public Sub doSetTagCategoryCollectionCache()
        Try
            g_TagCategoryCollectionCache.searchCrit = searchCrit
            g_TagCategoryCollectionCache.tagCategoryPageHTML.Clear()

            g_TagCategoryCollectionCache.tagCategoryPageHTML.Append(VideoSearch.wbTagCategories.Document.GetElementById("container").OuterHtml)

            Using DES As New DESCryptoServiceProvider()
                'A 64 bit key and IV is required for this provider.
                'Set secret key For DES algorithm.
                DES.Key = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                'Set initialization vector.
                DES.IV = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)

                'Create a file stream to write the encrypted file.
                Using fStream As New FileStream(ezfpCacheFolder & "\tag.bin", FileMode.Create)
                    'Create a DES encryptor from the DES instance.
                    Using encryptor As ICryptoTransform = DES.CreateEncryptor()
                        'Create crypto stream set to write and do a
                        'DES encryption transform on outgoing bytes.
                        Using encryptStream As Stream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Write)
                            Dim formatter As New BinaryFormatter
                            formatter.Serialize(encryptStream, g_TagCategoryCollectionCache)
                        End Using
                    End Using
                    fStream.Close()
                End Using
            End Using

            Try
                Dim writer As XmlSerializer = _
                    New XmlSerializer(GetType(AutoCompleteStringCollection))
                Using fileWriter As StreamWriter = New StreamWriter(ezfpCacheFolder & "\vac.xml")
                    writer.Serialize(fileWriter, ezfpVideoTagsAutoCompleteList)
                End Using
                Using fileWriter As StreamWriter = New StreamWriter(ezfpCacheFolder & "\iac.xml")
                    writer.Serialize(fileWriter, ezfpImageTagsAutoCompleteList)
                End Using
            Catch ex As Exception
            End Try

        Catch ex As Exception
            If File.Exists(ezfpCacheFolder & "\tag.bin") Then
                File.Delete(ezfpCacheFolder & "\tag.bin")
            End If
        End Try
    End Sub
    Public Function doGetTagCategoryCollectionCache() As Boolean
        '//if the cache is a missing or invalid, then return false
        doGetTagCategoryCollectionCache = False
        If File.Exists(ezfpCacheFolder & "\tag.bin") And g_AppLifecycleComplete Then
            Try
                Using DES As New DESCryptoServiceProvider()

                    'A 64 bit key and IV is required for this provider.
                    'Set secret key For DES algorithm.
                    DES.Key = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    'Set initialization vector.
                    DES.IV = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)

                    'Create a file stream To read the encrypted file back.
                    Using fStream As New FileStream(ezfpCacheFolder & "\tag.bin", FileMode.Open)
                        'Create a DES decryptor from the DES instance.
                        Using encryptor As ICryptoTransform = DES.CreateDecryptor()
                            'Create crypto stream set to read And do a
                            'DES decryption transform on incoming bytes.
                            Using encryptStream As Stream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Read)
                                Dim formatter As New BinaryFormatter
                                formatter.Binder = New CacheSerializationBinder
                                g_TagCategoryCollectionCache = CType(formatter.Deserialize(encryptStream), TagCategoryCollectionCache)
                                searchCrit = g_TagCategoryCollectionCache.searchCrit
                                g_TagCategoryCollectionCache.searchCrit = Nothing
                                doGetTagCategoryCollectionCache = True
                            End Using
                        End Using
                        fStream.Close()
                    End Using
                End Using

                Try
                    Dim writer As XmlSerializer = _
                        New XmlSerializer(GetType(AutoCompleteStringCollection))
                    If File.Exists(ezfpCacheFolder & "\vac.xml") Then
                        Using fileReader As StreamReader = New StreamReader(ezfpCacheFolder & "\vac.xml")
                            ezfpVideoTagsAutoCompleteList = CType(writer.Deserialize(fileReader), AutoCompleteStringCollection)
                        End Using
                    End If
                    If File.Exists(ezfpCacheFolder & "\iac.xml") Then
                        Using fileReader As StreamReader = New StreamReader(ezfpCacheFolder & "\iac.xml")
                            ezfpImageTagsAutoCompleteList = CType(writer.Deserialize(fileReader), AutoCompleteStringCollection)
                        End Using
                    End If

                Catch ex As Exception
                End Try

            Catch ex As Exception
                'clean up the error
                doGetTagCategoryCollectionCache = False
                If File.Exists(ezfpCacheFolder & "\tag.bin") Then
                    File.Delete(ezfpCacheFolder & "\tag.bin")
                End If
            End Try
        End If

        Return doGetTagCategoryCollectionCache
    End Function

    Public Sub doSetMPlayerSettingsCache()
        Try
            Using DES As New DESCryptoServiceProvider()
                'A 64 bit key and IV is required for this provider.
                'Set secret key For DES algorithm.
                DES.Key = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                'Set initialization vector.
                DES.IV = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)

                'Create a file stream to write the encrypted file.
                Using fStream As New FileStream(ezfpCacheFolder & "\mplayer.bin", FileMode.Create)
                    'Create a DES encryptor from the DES instance.
                    Using encryptor As ICryptoTransform = DES.CreateEncryptor()
                        'Create crypto stream set to write and do a
                        'DES encryption transform on outgoing bytes.
                        Using encryptStream As Stream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Write)
                            Dim formatter As New BinaryFormatter
                            formatter.Serialize(encryptStream, g_MPlayerSettings)
                        End Using
                    End Using
                    fStream.Close()
                End Using
            End Using

        Catch ex As Exception
            If File.Exists(ezfpCacheFolder & "\mplayer.bin") Then
                File.Delete(ezfpCacheFolder & "\mplayer.bin")
            End If
        End Try
    End Sub
    Public Function doGetMPlayerSettingsCache() As Boolean
        '//if the cache is a missing or invalid, then return false
        doGetMPlayerSettingsCache = False
        If File.Exists(ezfpCacheFolder & "\mplayer.bin") Then
            Try
                Using DES As New DESCryptoServiceProvider()

                    'A 64 bit key and IV is required for this provider.
                    'Set secret key For DES algorithm.
                    DES.Key = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    'Set initialization vector.
                    DES.IV = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)

                    'Create a file stream To read the encrypted file back.
                    Using fStream As New FileStream(ezfpCacheFolder & "\mplayer.bin", FileMode.Open)
                        'Create a DES decryptor from the DES instance.
                        Using encryptor As ICryptoTransform = DES.CreateDecryptor()
                            'Create crypto stream set to read And do a
                            'DES decryption transform on incoming bytes.
                            Using encryptStream As Stream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Read)
                                Dim formatter As New BinaryFormatter
                                formatter.Binder = New CacheSerializationBinder
                                g_MPlayerSettings = CType(formatter.Deserialize(encryptStream), MPlayerSettings)
                                doGetMPlayerSettingsCache = True
                            End Using
                        End Using
                        fStream.Close()
                    End Using
                End Using

            Catch ex As Exception
                doGetMPlayerSettingsCache = False
                'clean up the error
                If File.Exists(ezfpCacheFolder & "\mplayer.bin") Then
                    File.Delete(ezfpCacheFolder & "\mplayer.bin")
                End If
            End Try
        End If

    End Function

    Public Sub doSetImageFolderCache()
        If g_imgFolderCount.Count = 0 Then
            If File.Exists(ezfpCacheFolder & "\fcache.bin") Then
                File.Delete(ezfpCacheFolder & "\fcache.bin")
            End If
            Exit Sub
        End If

        Try
            Using DES As New DESCryptoServiceProvider()

                'A 64 bit key and IV is required for this provider.
                'Set secret key For DES algorithm.
                DES.Key = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                'Set initialization vector.
                DES.IV = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)

                'Create a file stream to write the encrypted file.
                Using fStream As New FileStream(ezfpCacheFolder & "\fcache.bin", FileMode.Create)
                    'Create a DES encryptor from the DES instance.
                    Using encryptor As ICryptoTransform = DES.CreateEncryptor()
                        'Create crypto stream set to write and do a
                        'DES encryption transform on outgoing bytes.
                        Using encryptStream As Stream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Write)
                            Dim formatter As New BinaryFormatter
                            formatter.Serialize(encryptStream, g_imgFolderCount)
                        End Using
                    End Using
                    fStream.Close()
                End Using
            End Using
        Catch ex As Exception
            If File.Exists(ezfpCacheFolder & "\fcache.bin") Then
                File.Delete(ezfpCacheFolder & "\fcache.bin")
            End If
        End Try

    End Sub
    Public Sub doGetImageFolderCache()
        If File.Exists(ezfpCacheFolder & "\fcache.bin") Then
            Try
                Using DES As New DESCryptoServiceProvider()

                    'A 64 bit key and IV is required for this provider.
                    'Set secret key For DES algorithm.
                    DES.Key = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    'Set initialization vector.
                    DES.IV = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)

                    'Create a file stream To read the encrypted file back.
                    Using fStream As New FileStream(ezfpCacheFolder & "\fcache.bin", FileMode.Open)
                        'Create a DES decryptor from the DES instance.
                        Using encryptor As ICryptoTransform = DES.CreateDecryptor()
                            'Create crypto stream set to read And do a
                            'DES decryption transform on incoming bytes.
                            Using encryptStream As Stream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Read)
                                Dim formatter As New BinaryFormatter
                                formatter.Binder = New CacheSerializationBinder
                                g_imgFolderCount = CType(formatter.Deserialize(encryptStream), Dictionary(Of String, ezfpFolderCntParams))
                            End Using
                        End Using
                        fStream.Close()
                    End Using
                End Using

            Catch ex As Exception
                If File.Exists(ezfpCacheFolder & "\fcache.bin") Then
                    File.Delete(ezfpCacheFolder & "\fcache.bin")
                End If
            End Try
        End If

    End Sub

    Public Function doGetMediaContentStatsCache() As Boolean
        Dim mcsCacheFileName As String = ezfpCacheFolder & "\mcscache.bin"

        doGetMediaContentStatsCache = False

        If File.Exists(mcsCacheFileName) And g_AppLifecycleComplete Then
            Try

                Using DES As New DESCryptoServiceProvider()

                    'A 64 bit key and IV is required for this provider.
                    'Set secret key For DES algorithm.
                    DES.Key = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    'Set initialization vector.
                    DES.IV = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)

                    'Create a file stream To read the encrypted file back.
                    Using fStream As New FileStream(mcsCacheFileName, FileMode.Open)
                        'Create a DES decryptor from the DES instance.
                        Using encryptor As ICryptoTransform = DES.CreateDecryptor()
                            'Create crypto stream set to read And do a
                            'DES decryption transform on incoming bytes.
                            Using encryptStream As Stream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Read)
                                Dim formatter As New BinaryFormatter
                                formatter.Binder = New CacheSerializationBinder
                                gmediaContentInfo = CType(formatter.Deserialize(encryptStream), mediaContentInfo)
                                doGetMediaContentStatsCache = True
                            End Using
                        End Using
                        fStream.Close()
                    End Using
                End Using

            Catch ex As Exception
                doGetMediaContentStatsCache = False
                If File.Exists(mcsCacheFileName) Then
                    File.Delete(mcsCacheFileName)
                End If
            End Try
        End If

    End Function
    Public Sub doSetMediaContentStatsCache()
        Dim mcsCacheFileName As String = ezfpCacheFolder & "\mcscache.bin"
        Try
            Using DES As New DESCryptoServiceProvider()
                'A 64 bit key and IV is required for this provider.
                'Set secret key For DES algorithm.
                DES.Key = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                'Set initialization vector.
                DES.IV = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)

                'Create a file stream to write the encrypted file.
                Using fStream As New FileStream(mcsCacheFileName, FileMode.Create)
                    'Create a DES encryptor from the DES instance.
                    Using encryptor As ICryptoTransform = DES.CreateEncryptor()
                        'Create crypto stream set to write and do a
                        'DES encryption transform on outgoing bytes.
                        Using encryptStream As Stream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Write)
                            Dim formatter As New BinaryFormatter
                            formatter.Serialize(encryptStream, gmediaContentInfo)
                        End Using
                    End Using
                    fStream.Close()
                End Using
            End Using

        Catch ex As Exception
            If File.Exists(mcsCacheFileName) Then
                File.Delete(mcsCacheFileName)
            End If
        End Try

    End Sub


    Public Function doGetMediaFolderCache() As Boolean
        Dim mfCacheFileName As String = ezfpCacheFolder & "\mfolders.bin"

        doGetMediaFolderCache = False

        If My.Settings.refreshMediaFolderCache Then
            My.Settings.refreshMediaFolderCache = False
            My.Settings.Save()
            If File.Exists(mfCacheFileName) Then
                Kill(mfCacheFileName)
            End If
        End If

        If File.Exists(mfCacheFileName) And g_AppLifecycleComplete Then
            Try
                Using DES As New DESCryptoServiceProvider()

                    'A 64 bit key and IV is required for this provider.
                    'Set secret key For DES algorithm.
                    DES.Key = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    'Set initialization vector.
                    DES.IV = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)

                    'Create a file stream To read the encrypted file back.
                    Using fStream As New FileStream(mfCacheFileName, FileMode.Open)
                        'Create a DES decryptor from the DES instance.
                        Using encryptor As ICryptoTransform = DES.CreateDecryptor()
                            'Create crypto stream set to read And do a
                            'DES decryption transform on incoming bytes.
                            Using encryptStream As Stream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Read)
                                Dim formatter As New BinaryFormatter
                                formatter.Binder = New CacheSerializationBinder
                                gEZFP_MediaFolderCache = CType(formatter.Deserialize(encryptStream), EZFP_MediaFolderCache)
                                doGetMediaFolderCache = True
                            End Using
                        End Using
                        fStream.Close()
                    End Using
                End Using

            Catch ex As Exception
                doGetMediaFolderCache = False
                If File.Exists(mfCacheFileName) Then
                    File.Delete(mfCacheFileName)
                End If
            End Try
        End If

    End Function
    Public Sub doSetMediaFolderCache()
        Dim mfCacheFileName As String = ezfpCacheFolder & "\mfolders.bin"
        Try
            Using DES As New DESCryptoServiceProvider()
                'A 64 bit key and IV is required for this provider.
                'Set secret key For DES algorithm.
                DES.Key = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                'Set initialization vector.
                DES.IV = ASCIIEncoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)

                'Create a file stream to write the encrypted file.
                Using fStream As New FileStream(mfCacheFileName, FileMode.Create)
                    'Create a DES encryptor from the DES instance.
                    Using encryptor As ICryptoTransform = DES.CreateEncryptor()
                        'Create crypto stream set to write and do a
                        'DES encryption transform on outgoing bytes.
                        Using encryptStream As Stream = New CryptoStream(fStream, encryptor, CryptoStreamMode.Write)
                            Dim formatter As New BinaryFormatter
                            deepCopyArrayList(gEZFP_MediaFolderCache.imageFoldersOnly_base_subfolderDirList, gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList)
                            deepCopyArrayList(gEZFP_MediaFolderCache.base_picsubfolderDirList, gEZFP_MediaFolderCache.picsubfolderDirList)
                            deepCopyArrayList(gEZFP_MediaFolderCache.videoFoldersOnly_base_subfolderDirList, gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList)
                            deepCopyArrayList(gEZFP_MediaFolderCache.base_subfolderDirList, gEZFP_MediaFolderCache.subfolderDirList)
                            formatter.Serialize(encryptStream, gEZFP_MediaFolderCache)
                        End Using
                    End Using
                    fStream.Close()
                End Using
            End Using

        Catch ex As Exception
            If File.Exists(mfCacheFileName) Then
                File.Delete(mfCacheFileName)
            End If
        End Try

    End Sub
    Public Sub deepCopyArrayList(ByRef inArray As ArrayList, ByRef outArray As ArrayList)
        outArray.Clear()
        For Each arrItem In inArray
            Dim newArrItem = arrItem
            outArray.Add(newArrItem)
        Next
    End Sub
End Module
