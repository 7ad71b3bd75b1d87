Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Data.SqlServerCe
Imports System.Security.Cryptography

Partial Module module1

#Region "Variables"

    Public Qe98ferMv908eweRXc0sSDwe9 As String
#End Region

#Region "Utilities"

    Public Function PRE0i0reRWEFdskmn731FDWSfd3(ByRef a As String) As String
        Return Split(CStr(GPrMeHgWJgYbWwrwGsdHpAbeC(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, a)).Trim, UDELIM)(0)
    End Function

    Public Function XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ(ByRef a As String) As String
        Return Gs9Pa4d7U2UMtkCXYQ(a)
    End Function

    Public Function Gs9Pa4d7U2UMtkCXYQ(a As String) As String
        Return Split(CStr(GPrMeHgWJgYbWwrwGsdHpAbeC(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, a)).Trim, GoHfUAq9Utf5g44F0oAMcvYld)(0)
    End Function

#End Region

#Region "Import/Export Configuration Settings"

    Public Function NHpMmXPs93x7B8r2derJ1ntHX() As Boolean


        If ChvFltIBwmf4tPWU5mP5vl107 Then
            P3Pgz2aTZllxO7g6n2wuWe5QQ()

            Return True
        Else
            Return False
        End If
    End Function

    Public Sub doImportDBSettings()
        Dim existingDict As New Dictionary(Of String, String)
        Dim doImport As Boolean = False
        Dim pkey As String
        Try
            Using symProv As New System.Security.Cryptography.DESCryptoServiceProvider
                symProv.Key = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                symProv.IV = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                Using Strm As New System.IO.FileStream(LocalAppDataFolder + "\config.bin", IO.FileMode.Open)
                    Using decryptor As System.Security.Cryptography.ICryptoTransform = symProv.CreateDecryptor
                        Using cryptStrm As Stream = New System.Security.Cryptography.CryptoStream(Strm, decryptor, System.Security.Cryptography.CryptoStreamMode.Read)
                            Dim binFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                            binFormatter.Binder = New CacheSerializationBinder
                            existingDict = binFormatter.Deserialize(cryptStrm)
                        End Using
                    End Using
                    Strm.Close()
                End Using
            End Using
            If existingDict.Count > 0 Then
                If frmEZFPMessageBox.showEZFPMsgBox("Would you like to import your configuration settings into this new Database?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                    doImport = True
                End If
                For Each kvp As KeyValuePair(Of String, String) In existingDict
                    If Not doImport Then
                        pkey = kvp.Key
                        If pkey = "ezfpuserconfigalpha" OrElse pkey = "ezfpusersettings1" OrElse pkey = "ezfpusersettings2" OrElse pkey = "ezfpusersettings3" OrElse pkey = "ezfpusersettings4" Then
                            setConfigValueByParam(kvp.Key, kvp.Value, Nothing, False, True)
                        End If
                    Else
                        setConfigValueByParam(kvp.Key, kvp.Value, Nothing, False, True)
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        If IO.File.Exists(LocalAppDataFolder + "\config.bin") Then
            IO.File.Delete(LocalAppDataFolder + "\config.bin")
        End If
    End Sub

    Public Sub doDecryptDBSettings()
        Dim existingDict As New Dictionary(Of String, String)
        Try
            Using symProv As New System.Security.Cryptography.DESCryptoServiceProvider
                symProv.Key = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                symProv.IV = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                Using Strm As New System.IO.FileStream(LocalAppDataFolder + "\config.bin", IO.FileMode.Open)
                    Using decryptor As System.Security.Cryptography.ICryptoTransform = symProv.CreateDecryptor
                        Using cryptStrm As Stream = New System.Security.Cryptography.CryptoStream(Strm, decryptor, System.Security.Cryptography.CryptoStreamMode.Read)
                            Dim binFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                            binFormatter.Binder = New CacheSerializationBinder
                            existingDict = binFormatter.Deserialize(cryptStrm)
                        End Using
                    End Using
                    Strm.Close()
                End Using
            End Using

            KillFiles(LocalAppDataFolder + "\config.txt", False)

            If existingDict.Count > 0 Then
                For Each kvp As KeyValuePair(Of String, String) In existingDict
                    QuickWriteFile(LocalAppDataFolder + "\config.txt", kvp.Key + vbTab + kvp.Value, True, False)
                Next
            End If
        Catch ex As Exception
            frmEZFPMessageBox.showEZFPMsgBox(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Return
        End Try
        frmEZFPMessageBox.showEZFPMsgBox("Done!", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
    End Sub

    Public Sub doExportDBSettings()
        Try
            Using connection As New SqlCeConnection
                Dim sqlce As System.Data.EntityClient.EntityConnection = db.Connection
                Dim existingDict As New Dictionary(Of String, String)
                connection.ConnectionString = sqlce.StoreConnection.ConnectionString
                connection.Open()
                Using cmd As New SqlCeCommand("SELECT * FROM configsettings order by parameter", connection)
                    Using cmdRead As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.None)
                        Do While cmdRead.Read
                            If Not existingDict.ContainsKey(CStr(cmdRead("parameter"))) Then
                                existingDict.Add(CStr(cmdRead("parameter")), CStr(cmdRead("value1")))
                            End If
                        Loop
                        cmdRead.Close()
                    End Using
                End Using
                connection.Close()
                connection.Dispose()
                KillFiles(LocalAppDataFolder + "\config.bin", False)

                Using symProv As New System.Security.Cryptography.DESCryptoServiceProvider
                    symProv.Key = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    symProv.IV = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    Using Strm As New System.IO.FileStream(LocalAppDataFolder + "\config.bin", IO.FileMode.OpenOrCreate)
                        Using encryptor As System.Security.Cryptography.ICryptoTransform = symProv.CreateEncryptor
                            Using cryptStrm As Stream = New System.Security.Cryptography.CryptoStream(Strm, encryptor, System.Security.Cryptography.CryptoStreamMode.Write)
                                Dim binFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                                binFormatter.Serialize(cryptStrm, existingDict)
                            End Using
                        End Using
                        Strm.Close()
                    End Using
                End Using
            End Using
        Catch ex As Exception
            frmEZFPMessageBox.showEZFPMsgBox(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Return
        End Try
        frmEZFPMessageBox.showEZFPMsgBox("Configuration settings have been saved to ''" + LocalAppDataFolder + "\config.bin'", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
    End Sub

#End Region

#Region "Resume last view"

    Public Sub doGetLastVideoFolderView()
        Try
            Using symProv As New DESCryptoServiceProvider
                symProv.Key = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                symProv.IV = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                Using Strm As New FileStream(ezfpCacheFolder + "\vlastviewf.bin", IO.FileMode.Open)
                    Using decryptor As ICryptoTransform = symProv.CreateDecryptor
                        Using cryptStrm As Stream = New CryptoStream(Strm, decryptor, System.Security.Cryptography.CryptoStreamMode.Read)
                            Dim binFormatter As New BinaryFormatter()
                            binFormatter.Binder = New CacheSerializationBinder
                            Dim o As Object = binFormatter.Deserialize(cryptStrm)
                            l_videoFolderInfo = If(o Is Nothing, Nothing, DirectCast(o, videoFolderInfo))
                        End Using
                    End Using
                    Strm.Close()
                End Using
            End Using
        Catch ex As Exception
            If IO.File.Exists(ezfpCacheFolder + "\vlastviewf.bin") Then
                IO.File.Delete(ezfpCacheFolder + "\vlastviewf.bin")
            End If
        End Try
    End Sub

    Public Function doGetLastVideoView() As Boolean
        Dim bIsGood As Boolean = False
        If frmSettings.chkLoadLastVideoView.Checked And g_AppLifecycleComplete Then
            If File.Exists(ezfpCacheFolder + "\vlastview.bin") Then
                frmMain.displayStatus("Loading last view...", False, -1, False)
                Try
                    Dim _VideoHistoryObj As VideoHistoryObj
                    Using symProv As New DESCryptoServiceProvider
                        symProv.Key = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                        symProv.IV = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                        Using Strm As New FileStream(ezfpCacheFolder + "\vlastview.bin", IO.FileMode.Open)
                            Using decryptor As ICryptoTransform = symProv.CreateDecryptor
                                Using cryptStrm As Stream = New CryptoStream(Strm, decryptor, System.Security.Cryptography.CryptoStreamMode.Read)
                                    Dim binFormatter As New BinaryFormatter()
                                    binFormatter.Binder = New CacheSerializationBinder
                                    Dim o As Object = binFormatter.Deserialize(cryptStrm)
                                    _VideoHistoryObj = If(o Is Nothing, Nothing, DirectCast(o, VideoHistoryObj))
                                End Using
                            End Using
                            Strm.Close()
                        End Using
                        If _VideoHistoryObj.videoHistoryType <> videoHistoryType.CATEGORIES Then
                            bIsGood = True
                            ezfp_VideoHistoryCollection.Add(ezfp_VideoHistoryCollection.Count, _VideoHistoryObj)
                            doGetLastVideoFolderView()
                            bLoadLastVideoView = True
                            bAddToSearchHistory = True
                            frmMain.doNavigateVideoHistory(1, -1)
                        End If
                    End Using
                Catch ex As Exception
                    If IO.File.Exists(ezfpCacheFolder + "\vlastview.bin") Then
                        IO.File.Delete(ezfpCacheFolder + "\vlastview.bin")
                    End If
                End Try
            End If
            frmMain.displayStatus("", False, -1, False)
        End If
        Return bIsGood
    End Function

    Public Sub doDeleteCategoryThumbnail(categoryid As Integer)
        KillFiles(ezfpImageThumbFolder + "category_thumb_" + ezfpDBID + "_" + CStr(categoryid) + "_*.gif", False)
        KillFiles(ezfpImageThumbFolder + "category_thumb_" + ezfpDBID + "_" + CStr(categoryid) + "_*.jpg", False)
    End Sub

#End Region

#Region "Recent Video Searches"

    Public Function doGetRecentVideoSearches() As Boolean
        Dim bIsGood As Boolean = False
        If Not File.Exists(ezfpCacheFolder + "\video_rs.bin") Then
            Return False
        End If

        Try
            Using symProv As New DESCryptoServiceProvider
                symProv.Key = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                symProv.IV = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                Using Strm As New FileStream(ezfpCacheFolder + "\video_rs.bin", FileMode.Open)
                    Using decryptor As ICryptoTransform = symProv.CreateDecryptor
                        Using cryptStrm As Stream = New System.Security.Cryptography.CryptoStream(Strm, decryptor, System.Security.Cryptography.CryptoStreamMode.Read)
                            Dim binFormatter As New BinaryFormatter()
                            binFormatter.Binder = New CacheSerializationBinder
                            ezfp_VideoSearchHistoryCollection = binFormatter.Deserialize(cryptStrm)
                        End Using
                    End Using
                    Strm.Close()
                End Using
                bIsGood = True
            End Using
        Catch ex As Exception
            If IO.File.Exists(ezfpCacheFolder + "\video_rs.bin") Then
                IO.File.Delete(ezfpCacheFolder + "\video_rs.bin")
            End If
        End Try
        Return bIsGood
    End Function
    Private Sub doSaveLastVideoViewFolders()
        Try
            If Not IsNothing(l_videoFolderInfo) Then
                Using symProv As New DESCryptoServiceProvider
                    symProv.Key = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    symProv.IV = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    Using Strm As New FileStream(ezfpCacheFolder + "\vlastviewf.bin", IO.FileMode.Create)
                        Using encryptor As ICryptoTransform = symProv.CreateEncryptor
                            Using cryptStrm As Stream = New System.Security.Cryptography.CryptoStream(Strm, encryptor, System.Security.Cryptography.CryptoStreamMode.Write)
                                Dim binFormatter As New BinaryFormatter()
                                binFormatter.Serialize(cryptStrm, l_videoFolderInfo)
                            End Using
                        End Using
                        Strm.Close()
                    End Using
                End Using
            Else
                KillFiles(ezfpCacheFolder + "\vlastviewf.bin", False)
            End If
        Catch ex As Exception
            If IO.File.Exists(ezfpCacheFolder + "\vlastviewf.bin") Then
                IO.File.Delete(ezfpCacheFolder + "\vlastviewf.bin")
            End If
        End Try

    End Sub

    Public Sub doSaveLastVideoView()
        If ezfp_VideoHistoryCollection.Count = 0 Then
            'delete file
            If IO.File.Exists(ezfpCacheFolder + "\vlastview.bin") Then
                IO.File.Delete(ezfpCacheFolder + "\vlastview.bin")
            End If
            Return
        End If
        Try
            Dim _VideoHistoryObj As VideoHistoryObj = ezfp_VideoHistoryCollection(ezfp_VideoHistoryPosition)
            Using symProv As New DESCryptoServiceProvider
                symProv.Key = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                symProv.IV = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                Using Strm As New FileStream(ezfpCacheFolder + "\vlastview.bin", IO.FileMode.Create)
                    Using encryptor As ICryptoTransform = symProv.CreateEncryptor
                        Using cryptStrm As Stream = New CryptoStream(Strm, encryptor, System.Security.Cryptography.CryptoStreamMode.Write)
                            Dim binFormatter As New BinaryFormatter()
                            binFormatter.Serialize(cryptStrm, _VideoHistoryObj)
                        End Using
                    End Using
                    Strm.Close()
                End Using
            End Using
            'save last folder view
            doSaveLastVideoViewFolders()
        Catch ex As Exception
            If IO.File.Exists(ezfpCacheFolder + "\vlastview.bin") Then
                IO.File.Delete(ezfpCacheFolder + "\vlastview.bin")
            End If
        End Try

    End Sub
    Public Sub doSaveRecentVideoSearches()
        If ezfp_VideoSearchHistoryCollection.Count = 0 Then
            'delete file
            If IO.File.Exists(ezfpCacheFolder + "\video_rs.bin") Then
                IO.File.Delete(ezfpCacheFolder + "\video_rs.bin")
            End If
        Else
            Try
                Using symProv As New DESCryptoServiceProvider
                    symProv.Key = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    symProv.IV = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    Using Strm As New FileStream(ezfpCacheFolder + "\video_rs.bin", IO.FileMode.Create)
                        Using encryptor As ICryptoTransform = symProv.CreateEncryptor
                            Using cryptStrm As Stream = New System.Security.Cryptography.CryptoStream(Strm, encryptor, System.Security.Cryptography.CryptoStreamMode.Write)
                                Dim binFormatter As New BinaryFormatter()
                                binFormatter.Serialize(cryptStrm, ezfp_VideoSearchHistoryCollection)
                            End Using
                        End Using
                        Strm.Close()
                    End Using
                End Using
            Catch ex As Exception
                If IO.File.Exists(ezfpCacheFolder + "\video_rs.bin") Then
                    IO.File.Delete(ezfpCacheFolder + "\video_rs.bin")
                End If
            End Try
        End If
        doCleanupRecentVideoSearchSettings()
    End Sub

    Private Sub doCleanupRecentVideoSearchSettings()
        Try

            Dim ids As String = ""
            For Each hObj In ezfp_VideoSearchHistoryCollection
                If Not IsNothing(hObj.Value.SearchSettingsID) AndAlso hObj.Value.SearchSettingsID > 0 Then
                    If ids.Trim.Length > 0 Then
                        ids += ","
                    End If
                    ids += CStr(hObj.Value.SearchSettingsID)
                End If
            Next
            If ids.Trim.Length > 0 Then
                ExecSQL("DELETE search_settings WHERE searchtype = {0} AND ID NOT IN (" + ids + ")", mediaTypes.recent_video_search)
            Else
                ExecSQL("DELETE search_settings WHERE searchtype = {0}", mediaTypes.recent_video_search)
            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Recent Image Searches"

    Public Function doGetRecentImageSearches() As Boolean
        Dim bIsGood As Boolean = False
        If Not File.Exists(ezfpCacheFolder + "\image_rs.bin") Then
            Return False
        End If
        Try
            Using symProv As New DESCryptoServiceProvider
                symProv.Key = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                symProv.IV = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                Using Strm As New FileStream(ezfpCacheFolder + "\image_rs.bin", FileMode.Open)
                    Using decryptor As ICryptoTransform = symProv.CreateDecryptor
                        Using cryptStrm As Stream = New System.Security.Cryptography.CryptoStream(Strm, decryptor, System.Security.Cryptography.CryptoStreamMode.Read)
                            Dim binFormatter As New BinaryFormatter()
                            binFormatter.Binder = New CacheSerializationBinder
                            ezfp_ImageSearchHistoryCollection = binFormatter.Deserialize(cryptStrm)
                        End Using
                    End Using
                    Strm.Close()
                End Using
                bIsGood = True
            End Using
        Catch ex As Exception
            If IO.File.Exists(ezfpCacheFolder + "\image_rs.bin") Then
                IO.File.Delete(ezfpCacheFolder + "\image_rs.bin")
            End If
        End Try
        Return bIsGood
    End Function
    Public Sub doSaveRecentImageSearches()
        If ezfp_ImageSearchHistoryCollection.Count = 0 Then
            'delete file
            If IO.File.Exists(ezfpCacheFolder + "\image_rs.bin") Then
                IO.File.Delete(ezfpCacheFolder + "\image_rs.bin")
            End If
        Else
            Try
                Using symProv As New DESCryptoServiceProvider
                    symProv.Key = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    symProv.IV = System.Text.Encoding.ASCII.GetBytes(Qe98ferMv908eweRXc0sSDwe9)
                    Using Strm As New FileStream(ezfpCacheFolder + "\image_rs.bin", IO.FileMode.Create)
                        Using encryptor As ICryptoTransform = symProv.CreateEncryptor
                            Using cryptStrm As Stream = New System.Security.Cryptography.CryptoStream(Strm, encryptor, System.Security.Cryptography.CryptoStreamMode.Write)
                                Dim binFormatter As New BinaryFormatter()
                                binFormatter.Serialize(cryptStrm, ezfp_ImageSearchHistoryCollection)
                            End Using
                        End Using
                        Strm.Close()
                    End Using
                End Using
            Catch ex As Exception
                If IO.File.Exists(ezfpCacheFolder + "\image_rs.bin") Then
                    IO.File.Delete(ezfpCacheFolder + "\image_rs.bin")
                End If
            End Try
        End If

        doCleanupRecentImageSearchSettings()

    End Sub
    Private Sub doCleanupRecentImageSearchSettings()
        Try

            Dim ids As String = ""
            For Each hObj In ezfp_ImageSearchHistoryCollection
                If Not IsNothing(hObj.Value.SearchSettingsID) AndAlso hObj.Value.SearchSettingsID > 0 Then
                    If ids.Trim.Length > 0 Then
                        ids += ","
                    End If
                    ids += CStr(hObj.Value.SearchSettingsID)
                End If
            Next
            If ids.Trim.Length > 0 Then
                ExecSQL("DELETE search_settings WHERE searchtype = {0} AND ID NOT IN (" + ids + ")", mediaTypes.recent_image_search)
            Else
                ExecSQL("DELETE search_settings WHERE searchtype = {0}", mediaTypes.recent_image_search)
            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

End Module
