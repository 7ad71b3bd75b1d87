' Runs the application's online update check and keeps a backup of the local registration table.
' QwKSCCBioTljpLgpFZiGdZevj gathers usage, machine and registration details and posts them as one
' transformed token. It then reads back either a JSON error or a space-separated reply holding the
' newest version and a date, and can hand control to cleanupAndUnload to start an update. The
' remaining helpers pass values through BVLtHgzIyfyukMGGvNmCrHuvL or GPrMeHgWJgYbWwrwGsdHpAbeC
' with the shared Jl2ucGmkdKP3Y5l0tb9PkUkS9 and GoHfUAq9Utf5g44F0oAMcvYld arguments.
' Kfiufe97wbcsoi8d8dSewCB copies registration rows into My.Settings.lconfig, and
' VCdfkof8eWE09fjas4fFie writes them back, so the two rely on the same UDELIM field layout.
Imports System.Data
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Management
Imports System.Net
Imports Microsoft.Win32
Imports System.Text
Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Math
Imports System.Security.AccessControl
Imports System.Security
Imports System.Data.EntityClient
Imports System.Reflection
Imports System.Runtime.Serialization.Json
Imports System.Data.Entity
Imports System.Dynamic
Imports System.Runtime.InteropServices
Partial Module module1


#Region "Core (Startup/Shutdown)"
        ''' <summary>
        ''' These shared strings are read here as config parameter names (Nf9e…, LOb68…, V2b2…), the
        ''' hdd value sent to the server (ZjcC…), the SQL text for the registration query (S13R…)
        ''' and the leading part of the hashed input (PtOA…).
        ''' </summary>
        Public PtOAYhoxilRvkGGaFFfXyJJuq As String
        Public ZjcCiipGRQjlZFopvZBwgMgGF As String
        Public LOb68XZ3Inokbw1PazGVc65lL As String
        Public V2b2WCunjKs5wa3aJD2SZt5aS As String
        Public Nf9eErrwpWdc02DSwmn3szZwp As String
        Public S13R7UbwSynranbl81Us0MTNb As String
        Public Function QwKSCCBioTljpLgpFZiGdZevj(Optional showmsg As Boolean = True, Optional isTrayEvent As Boolean = False)
            showCursor(1)
            ' The build number is joined straight onto the minor number with no period between
            ' them. Major 5, minor 2 and build 3 give "5.23", which is sent as "523" and compared
            ' as the number 5.23.
            Dim myVersion As String = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & My.Application.Info.Version.Build
            Try
                Dim uid As Integer = 1
                Dim iter As Integer = 0
                Dim dtstr = "0"
                Dim os = "0"
                Dim hdd = "0"
                Dim regstr = "0"
                Dim disp As String = Screen.PrimaryScreen.Bounds.Width.ToString & "x" & Screen.PrimaryScreen.Bounds.Height.ToString
                Dim ezfpuid As String = getUniqueEZFPid() & ""
                Try
                    ' A failure anywhere in this block keeps the "0" defaults, so the request is
                    ' still sent.
                    iter = getConfigValueIntByParam(module1.Nf9eErrwpWdc02DSwmn3szZwp, 0)
                    os = GetOSVersionName()

                    ' The stored value must come back as M/D/Y. Month 3 and day 7 are padded to
                    ' "0307" and the year is appended unpadded; any other number of parts leaves
                    ' dtstr at "0".
                    Dim dtarr() As String = Split(GPrMeHgWJgYbWwrwGsdHpAbeC(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, getConfigValueByParam(module1.LOb68XZ3Inokbw1PazGVc65lL)), "/")
                    If dtarr.Length = 3 Then
                        Dim m As String = Format(CInt(dtarr(0)), "00")
                        Dim d As String = Format(CInt(dtarr(1)), "00")
                        Dim y As Integer = CInt(dtarr(2))
                        dtstr = m & d & y.ToString
                    End If
                Catch ex As Exception
                    'ignore
                End Try
                If dtstr.Trim.Length = 0 Then dtstr = "0"
                ' uid starts at 1 and becomes 2 when ChvFlt… is set. When OyMq… is False, uid
                ' becomes 3 and that overrides 2.
                If ChvFltIBwmf4tPWU5mP5vl107 Then uid = 2
                If OyMqsav0v3TPUbvUb7T0r78NG = False Then uid = 3

                ' Drive details and the typed registration key are sent only for uid 3. hdd is
                ' trimmed and capped at 200 characters.
                If uid = 3 Then
                    Iru97erBLgpFZMfj88rgh(False)
                    Try
                        If module1.ZjcCiipGRQjlZFopvZBwgMgGF.Length > 0 Then
                            hdd = module1.ZjcCiipGRQjlZFopvZBwgMgGF
                            hdd = hdd.Trim
                            If hdd.Length > 200 Then hdd = Mid(hdd, 1, 200)
                        End If
                        regstr = frmRegistration.txtRegKey1.Text & frmRegistration.txtRegKey2.Text & frmRegistration.txtRegKey3.Text & frmRegistration.txtRegKey4.Text & frmRegistration.txtRegKey5.Text
                    Catch ex As Exception
                        'ignore
                    End Try
                End If


                Dim qs As String
                Dim requesting As String = "N"
                ' The first-run flag is cleared and saved before the request, so the Y answer can
                ' be sent at most once, and only when pftuDSAWeiwoowpew89QW is also set.
                If My.Settings.FirstTimeUser Then
                    My.Settings.FirstTimeUser = False
                    My.Settings.Save()
                    If module2.pftuDSAWeiwoowpew89QW Then requesting = "Y"
                End If

                If My.Settings.ShowWizardPlugins = False Then
                    ' The "X" marker is written before validateNewUserPlugin runs, so the plugin
                    ' validation happens only once while that config value stays non-empty.
                    If module2.getConfigValueByParam("validatenewuserplugin") = "" Then
                        setConfigValueByParam("validatenewuserplugin", "X", Nothing, False, False)
                        validateNewUserPlugin()
                    End If
                End If

                frmMain.displayStatus("Checking for updates...", False, -1, False)

                qs = BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, "uid=" & uid & "&iter=" & iter & "&ieversion=" & IEVersion & "&winversion=" & os & "&regkey=" & regstr & "&ezfpversion=" & myVersion.Replace(".", "").Trim & "&dte=" & dtstr & "&hdd=" & hdd & "&ezfpuid=" & ezfpuid & "&display=" & disp & "&firsttimeuser=" & requesting)
                ' After escaping, the token is pure ASCII, so the character count used for
                ' ContentLength equals the number of bytes the StreamWriter sends.
                qs = Uri.EscapeDataString(qs)
                qs = "token=" & qs


                Dim wrequest As HttpWebRequest = WebRequest.Create(My.Settings.UpdateCheckServerURL & "adminphp/ezfpcheckupdates.php")
                wrequest.Referer = EZFPReferer
                wrequest.UserAgent = EZFPUserAgent
                wrequest.Method = "POST"
                wrequest.ContentLength = qs.Length
                wrequest.ContentType = "application/x-www-form-urlencoded"
                Using requestWriter As StreamWriter = New StreamWriter(wrequest.GetRequestStream)
                    requestWriter.Write(qs)
                End Using
                Dim tstr As String
                Using wresponse As WebResponse = wrequest.GetResponse()
                    Using responseReader As StreamReader = New StreamReader(wresponse.GetResponseStream)
                        tstr = responseReader.ReadToEnd
                    End Using
                End Using
                ' A reply containing "ERROR" anywhere is treated as a JSON EZCommToken, and only
                ' its ErrorMsg is shown. Any other reply is read as "version date" separated by
                ' spaces.
                If InStr(tstr, "ERROR") > 0 Then
                    Dim encoding As New UnicodeEncoding
                    Dim json As New DataContractJsonSerializer(GetType(EZCommToken))
                    Dim ms As New MemoryStream(encoding.GetBytes(tstr))
                    Dim EZComm As EZCommToken = json.ReadObject(CType(ms, Global.System.IO.Stream))
                    showCursor(0)
                    If EZComm.ErrorMsg.Length > 0 Then
                        frmEZFPMessageBox.showEZFPMsgBox(EZComm.ErrorMsg, 16, 0, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, isTrayEvent, False, False)
                    End If
                    ms.Close()
                    ms.Dispose()
                Else
                    showCursor(0)
                    Try
                        frmMain.displayStatus("", False, -1, False)
                        Dim Tokens As String() = Split(tstr, " ")
                        ' Tokens(1) is split as month/day/year, so the parts at indexes 2, 0 and 1
                        ' become the year, month and day of d2.
                        If pftuDSAWeiwoowpew89QW = False Then
                            Dim edate As String() = Split(Tokens(1), "/")
                            Dim d2 As Date = New Date(CInt(edate(2)), CInt(edate(0)), CInt(edate(1)))
                            ' With OyMq… set, d2 goes to RWEOR…, and any error from it is ignored.
                            ' Otherwise ORVfh… receives d2 only when vGOsz… leaves nd equal to
                            ' "Y".
                            If OyMqsav0v3TPUbvUb7T0r78NG Then
                                Try
                                    RWEORewpr9085FSSe45(d2, False, True, True, False, False)
                                Catch ex As Exception
                                    'ignore error
                                End Try
                            Else
                                Dim nd As String = ""
                                Dim ndt As Date
                                vGOszVx1QbMlkpfUGB8F(nd, ndt)
                                If nd.Equals("Y") Then
                                    ORVfh8effbAWE75fkereRT(d2)
                                End If
                            End If
                            ' This returns early when g_ApplicationExit is 99. The cursor has
                            ' already been reset at the start of this branch.
                            If g_ApplicationExit = 99 Then Exit Function
                        End If

                        Dim latest As Boolean = True
                        Try
                            ' Both sides are compared as decimals. A reply of "5.3" beats a local
                            ' "5.23", but "5.10" reads as 5.1.
                            If CDbl(replacePeriodWithNumberSeparator(Tokens(0))) > CDbl(replacePeriodWithNumberSeparator(myVersion)) Then
                                latest = False
                                If frmEZFPMessageBox.showEZFPMsgBox("", 1003, 4, "EazyFlixPix", "", True, False, frmMain, 0, "", True, 0, False, 0, Nothing, False, True, Nothing, False, "", False, False, "<span style='margin-top:10px; display:inline-block;' class='hh3bold'>A new version of EazyFlixPix is available: v" & Tokens(0) & "<span>", False, isTrayEvent, False, False) = vbYes Then
                                    ' A major number above 4 adds a warning about older keys
                                    ' before the update starts. If the version has no period,
                                    ' IndexOf returns -1 and Substring throws. The handler then
                                    ' leaves latest False, so no up-to-date message appears.
                                    If CInt(Tokens(0).Substring(0, Tokens(0).IndexOf("."))) > 4 Then
                                        If frmEZFPMessageBox.showEZFPMsgBox("Registration keys from previous versions of EazyFlixPix may not work with <b>v" & Tokens(0) & "</b>. If you have a registration key, please check with the LanbeTia website before updating." & vbCrLf & vbCrLf & "Would you like to continue with this update?", 32, 4, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, isTrayEvent, False, False) = vbYes Then
                                            ' The newversion flag is stored before
                                            ' cleanupAndUnload("3") is called.
                                            setConfigValueByParam("newversion", "1", Nothing, False, False)
                                            cleanupAndUnload("3", False)
                                        End If
                                    Else
                                        setConfigValueByParam("newversion", "1", Nothing, False, False)
                                        cleanupAndUnload("3", False)
                                    End If
                                End If
                            Else
                                latest = True
                            End If
                        Catch ex1 As Exception
                            'ignore
                        End Try
                        If latest Then
                            If showmsg Then frmEZFPMessageBox.showEZFPMsgBox("EazyFlixPix is up-to-date!", 64, 0, "EazyFlixPix", "", False, False, frmMain, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, isTrayEvent, False, False)
                        End If
                    Catch ex As Exception
                        ' Parse errors in a non-error reply, such as a missing date token, show
                        ' the full exception text.
                        frmEZFPMessageBox.showEZFPMsgBox(ex.ToString, 64, 0, "EazyFlixPix", "", False, False, frmMain, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, isTrayEvent, False, False)
                    End Try
                End If
            Catch ex As Exception
                ' Network and request failures are reported only when showmsg is True. Silent
                ' checks end with just the cursor reset.
                If showmsg = True Then
                    showCursor(0)
                    frmEZFPMessageBox.showEZFPMsgBox("Unable to check for updates. Please make sure you have an Internet connection to check for updates." & ControlChars.CrLf & ControlChars.CrLf & "You can toggle automatic update checks on/off in the Additional Settings tab", 16, 0, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, isTrayEvent, False, False)
                End If
            End Try
            showCursor(0)
        End Function

#Region "Misc Useful Functions"
        Public Function IzBAKlvSprnzkrEFcyXzDQUPA(ByVal VUfMtEguNQkQc As String) As String
            ' BwojQvSdZpgRCijicGlFBCLZp runs before PtOA… and ZjcC… are read. The hash input is
            ' PtOA…, then the transformed ZjcC…, then the transformed argument, in that order.
            BwojQvSdZpgRCijicGlFBCLZp()
            Return GetSha1Hash(PtOAYhoxilRvkGGaFFfXyJJuq & BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, ZjcCiipGRQjlZFopvZBwgMgGF) & BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, VUfMtEguNQkQc))
        End Function
        ''' <summary>
        ''' The following function is used to encrypt strings before they are saved to the database.
        ''' </summary>
        Public Function eDFT56rfgGbgITY3rwswdWq21(ByVal fsaidasywebw7wej As String) As String
            Return BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, fsaidasywebw7wej)
        End Function
        Public Function dGbgDFT56rfgwdWq21ITY3rws(ByVal fsaidasywebw7wej As String) As String
            Return GPrMeHgWJgYbWwrwGsdHpAbeC(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, fsaidasywebw7wej)
        End Function
        Private Sub setEncryptedDateConfigValue(ByVal param As String, ByVal udate As Date)
            Dim tstr As String = BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, udate.Month & "/" & udate.Day & "/" & udate.Year)
            setConfigValueByParam(param, tstr, Nothing, False, True)
        End Sub
        Public Sub NBQGvCiKgjiGoLCRjwpcFZpgl()
            'DO NOT ENCRYPT THIS FIELD
            setConfigValueByParam(V2b2WCunjKs5wa3aJD2SZt5aS, "s@14n2GFXhGJC", Nothing, False, True)
            ' The marker file is created right after the value is stored, so a later
            ' doesRegistrationDBExist call finds it.
            createRegistrationMarkerFile()
        End Sub
        ''' <summary>
        ''' Rewrites text as a VB expression of character codes. "AB" becomes "Chr(65) &amp;
        ''' Chr(66)", and an empty string returns an empty string.
        ''' </summary>
        Public Function ElyGHLkVLQtytBqzGrvvNagNN(ByVal t As String) As String
            Dim retval As String = ""
            For i As Integer = 1 To t.Length
                If retval.Length > 0 Then retval &= " & "
                retval &= "Chr(" & Asc(Mid(t, i, 1)) & ")"
            Next
            Return retval
        End Function

        Private Sub createRegistrationMarkerFile()
            'This function protects against someone "hacking" the registration database and replacing an old database with the last one they saved.
            Try
                ' The folder is created if missing. The file is created only when absent, and any
                ' I/O error is swallowed, so a failure leaves no marker.
                Dim dir As String = getRegistrationMarkerFolder()
                If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
                If Not File.Exists(dir & XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ("VGqUFsmAnuslbBDICDxz1nRTWH1Pox41jRtMHLHjuF6VO5o8kp72sfFNj0fkvdEBZHPbP+KsS+6VdlrAvKCMfQ==")) Then File.Create(dir & XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ("VGqUFsmAnuslbBDICDxz1nRTWH1Pox41jRtMHLHjuF6VO5o8kp72sfFNj0fkvdEBZHPbP+KsS+6VdlrAvKCMfQ=="))
            Catch ex As Exception

            End Try
        End Sub
        Private Function getRegistrationMarkerFolder() As String
            ' The local application-data folder is given a trailing backslash before the fixed
            ' subfolder text is appended.
            Dim dir As String = Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
            If Right(dir, 1) <> "\" Then dir = dir & "\"
            dir = dir & XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ("2Fpn1Om2i+w079M2eqHSVl5kbDq0yJQriCw+u1H9Fc/ZVqoU8MwPKooeVkReYlh44LaVC94TdIX84StlHPWF6w==")
            Return dir
        End Function
        Private Function getRegistrationMarkerBackupFolder() As String
            ' The backup location uses the roaming ApplicationData folder with the same suffix as
            ' the primary folder.
            Dim dir As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
            If Right(dir, 1) <> "\" Then dir = dir & "\"
            dir = dir & XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ("2Fpn1Om2i+w079M2eqHSVl5kbDq0yJQriCw+u1H9Fc/ZVqoU8MwPKooeVkReYlh44LaVC94TdIX84StlHPWF6w==")
            Return dir
        End Function
        Private Function doesRegistrationDBExist() As Boolean
            'The existance of this file indicates that EazyFlixPix has been used on this machine previously.
            Try
                ' The primary location is checked first and the backup second. Any exception, such
                ' as an access error, yields False.
                Dim dir As String = getRegistrationMarkerFolder()
                If File.Exists(dir & XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ("VGqUFsmAnuslbBDICDxz1nRTWH1Pox41jRtMHLHjuF6VO5o8kp72sfFNj0fkvdEBZHPbP+KsS+6VdlrAvKCMfQ==")) Then
                    Return True
                Else
                    'primary Registration file does not exist. See if Registration file exists at the backup location
                    dir = getRegistrationMarkerBackupFolder()
                    If File.Exists(dir & XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ("VGqUFsmAnuslbBDICDxz1nRTWH1Pox41jRtMHLHjuF6VO5o8kp72sfFNj0fkvdEBZHPbP+KsS+6VdlrAvKCMfQ==")) Then
                        Return True
                    End If
                End If
            Catch ex As Exception
            End Try
            Return False
        End Function
        Public Sub Kfiufe97wbcsoi8d8dSewCB()
            Try
                Dim regList As New System.Collections.Specialized.StringCollection
                Using c As New SqlCeConnection
                    ' The raw SqlCe connection reuses the store connection string behind the
                    ' Entity Framework context db, so it reads the same database file.
                    c.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString
                    Using thisCommand As New SqlCeCommand
                        thisCommand.Connection = c
                        ' The query in S13R… must return the columns regkey, license,
                        ' expirationdate and expired, because each row is read by those names.
                        thisCommand.CommandText = S13R7UbwSynranbl81Us0MTNb
                        c.Open()
                        Using Dr = thisCommand.ExecuteResultSet(ResultSetOptions.Scrollable)
                            If Dr.HasRows = True Then
                                Do While Dr.Read
                                    ' The four fields are joined with UDELIM and transformed
                                    ' together, which is the exact layout that
                                    ' VCdfkof8eWE09fjas4fFie splits back apart.
                                    regList.Add(BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, Dr.Item("regkey") & UDELIM & Dr.Item("license") & UDELIM & Dr.Item("expirationdate") & UDELIM & Dr.Item("expired")))
                                Loop
                            End If
                            Dr.Close()
                        End Using
                    End Using
                    c.Close()
                End Using
                ' The saved list is replaced only when at least one row was read. An empty table
                ' leaves the previous backup in My.Settings untouched.
                If Not IsNothing(regList) AndAlso regList.Count > 0 Then
                    My.Settings.lconfig = regList
                    My.Settings.Save()
                End If
            Catch ex As Exception
            End Try
        End Sub
        Public Sub VCdfkof8eWE09fjas4fFie()
            Try
                ' The table is created with regkey as its primary key before any rows are
                ' restored, so an insert that repeats a key depends on how IGPBszOACbwQL6RqpB04
                ' handles it.
                If Not doesTableExist("registration") Then ExecSQL("CREATE TABLE registration (regkey nvarchar(25) NOT NULL Primary Key, license nvarchar(1), expirationdate datetime, expired bit)")
                If Not IsNothing(My.Settings.lconfig) Then
                    For Each s In My.Settings.lconfig
                        ' Each entry must split into at least four tokens. A shorter entry throws
                        ' inside the loop, and the outer handler then skips all the remaining
                        ' entries.
                        Dim tokens() As String = Split(GPrMeHgWJgYbWwrwGsdHpAbeC(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, s).ToString.Trim, module1.UDELIM)
                        IGPBszOACbwQL6RqpB04(tokens(0), tokens(1), tokens(2), tokens(3))
                    Next
                End If
            Catch ex As Exception
            End Try
        End Sub

#End Region

#End Region

End Module
