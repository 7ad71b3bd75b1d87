' Captures a hotkey from a key event, saves it in the config under a key chosen by the action
' name, and re-registers the window-wide show and hide hotkeys when those change. It also rebuilds
' the image file filter from the settings text, and posts a token to a web service to get download
' parameters. The hotkey handler records the last modifier flags in the shared hotkey structure,
' and the service call sets the main form's cursor and status before the request and resets them
' afterwards.
Imports AxWMPLib
Imports System.Management
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports WMPLib
Imports System.Security.Cryptography
Imports System.Net
Imports System.IO
Imports HtmlAgilityPack
Imports System.Data.SqlServerCe
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports Newtonsoft.Json
Imports System.IO.Compression
Imports Ionic.Zip
Imports MadMilkman.Ini
Imports System.Data.SqlClient
Imports SharpCompress.Reader
Imports SharpCompress.Common
Imports System.Drawing.Drawing2D
Imports System.Media
Imports TAFactory.IconPack

Partial Module module1

    ''' <summary>
    ''' The key is turned into text, checked against the hotkeys already in use, shown in txt and
    ''' saved. Because txt is passed ByRef, the caller's box is the one that is updated or emptied.
    ''' </summary>
    Sub handleSetHotKey(ByVal hotkeytext As String, ByVal e As KeyEventArgs, ByRef txt As EZFP_HotKey)
        Dim eStr As String = ""
        ' The key name is lowercased so that names like "ShiftKey" match. Bare Shift, Alt, Ctrl or
        ' Enter leave everything as it was, so the user can hold modifiers before pressing the
        ' real key.
        Select Case LCase(e.KeyCode.ToString)
            Case "shiftkey", "menu", "controlkey", "return"
                Exit Sub
            Case "back"
                ' Backspace gives an empty string, and that empty string is saved below, which
                ' clears the hotkey for the action.
                eStr = ""
            Case Else
                eStr = convertHotkeyArgToString(e)
        End Select


        ' On a clash the box is emptied and nothing is saved, so the stored config value for the
        ' action stays as it was.
        If isHotKeyInUse(eStr, txt) = True Then
            txt.Text = ""
            MsgBox("Hotkey already In use!")
            Exit Sub
        End If

        txt.Text = eStr

        ' Most actions save under "hotkey" plus the action name. "hideme", "showme" and
        ' "closewindows" use other config keys.
        Select Case hotkeytext
            Case "clipstart"

                setConfigValueByParam("hotkeyclipstart", txt.Text, Nothing, True, False)


            Case "clipend"

                setConfigValueByParam("hotkeyclipend", txt.Text, Nothing, True, False)


            Case "clipcreate"

                setConfigValueByParam("hotkeyclipcreate", txt.Text, Nothing, True, False)


            Case "bookmarkcreate"

                setConfigValueByParam("hotkeybookmarkcreate", txt.Text, Nothing, True, False)


            Case "bookmarktoggle"

                setConfigValueByParam("hotkeybookmarktoggle", txt.Text, Nothing, True, False)


            Case "bookmarkprevious"
                setConfigValueByParam("hotkeybookmarkprevious", txt.Text, Nothing, True, False)


            Case "bookmarknext"

                setConfigValueByParam("hotkeybookmarknext", txt.Text, Nothing, True, False)


            Case "playnext"


                setConfigValueByParam("hotkeyplaynext", txt.Text, Nothing, True, False)


            Case "playprevious"

                setConfigValueByParam("hotkeyplayprevious", txt.Text, Nothing, True, False)


            Case "playpause"

                setConfigValueByParam("hotkeyplaypause", txt.Text, Nothing, True, False)

            Case "smallffwd"
                setConfigValueByParam("hotkeysmallffwd", txt.Text, Nothing, True, False)


            Case "largeffwd"

                setConfigValueByParam("hotkeylargeffwd", txt.Text, Nothing, True, False)


            Case "smallrwnd"

                setConfigValueByParam("hotkeysmallrwnd", txt.Text, Nothing, True, False)


            Case "largerwnd"

                setConfigValueByParam("hotkeylargerwnd", txt.Text, Nothing, True, False)

            Case "screenshot"

                setConfigValueByParam("hotkeyscreenshot", txt.Text, Nothing, True, False)


            Case "fullscreen"

                setConfigValueByParam("hotkeyfullscreen", txt.Text, Nothing, True, False)


            Case "framebackward"

                setConfigValueByParam("hotkeyframebackward", txt.Text, Nothing, True, False)


            Case "frameforward"

                setConfigValueByParam("hotkeyframeforward", txt.Text, Nothing, True, False)


            Case "switchmousewheel"

                setConfigValueByParam("hotkeyswitchmousewheel", txt.Text, Nothing, True, False)


            Case "hideme"

                ' The old combination is read from the config before it is overwritten and turned
                ' off under id 200, and then the new text is turned on. Saving first would make
                ' the off call target the new combination instead of the old one.
                ToggleApplicationHotKey(frmMain.Handle, False, getConfigValueByParam("hideezfp"), 200, False)


                setConfigValueByParam("hideezfp", txt.Text, Nothing, True, False)


                ToggleApplicationHotKey(frmMain.Handle, True, txt.Text, 200, False)

            Case "showme"


                ' This works like "hideme", but under id 100 with the "showezfp" key.
                ToggleApplicationHotKey(frmMain.Handle, False, getConfigValueByParam("showezfp"), 100, False)


                setConfigValueByParam("showezfp", txt.Text, Nothing, True, False)


                ToggleApplicationHotKey(frmMain.Handle, True, txt.Text, 100, False)

            Case "closewindows"


                setConfigValueByParam("closewindows", txt.Text, Nothing, True, False)


            Case "slowmo"


                setConfigValueByParam("hotkeyslowmo", txt.Text, Nothing, True, False)


        End Select


        ' These flags are set for every accepted key, including Backspace, but not on the early
        ' exits above.
        hotkey.alt = e.Alt
        hotkey.ctrl = e.Control
        hotkey.shift = e.Shift
    End Sub
 
    ''' <summary>
    ''' The settings text is rebuilt as a wildcard list: "jpg;png" becomes "*.jpg;*.png". An empty
    ''' segment, such as one from a trailing ";", becomes "*.".
    ''' </summary>
    Public Sub doUpdateEZFPImageFileTypes()

        EZFP_IMAGE_FILE_TYPES = ""
        For Each typ As String In Split(frmSettings.txtImageFileTypes.Text, ";")

            ' The result is empty only before the first entry is added, so the separator goes
            ' between entries only.
            If EZFP_IMAGE_FILE_TYPES.Trim.Length > 0 Then
                EZFP_IMAGE_FILE_TYPES &= ";"
            End If

            EZFP_IMAGE_FILE_TYPES &= "*." + typ
        Next

    End Sub

    ''' <summary>
    ''' The reply is decrypted and returned; if any step throws, or the reply contains "ERROR", the
    ''' fixed fallback text is returned instead.
    ''' </summary>
    Function getDownloadURLParams() As String
        Dim ReturnString As String = "Unable To connect To service"
        showCursor(1)
        frmMain.displayStatus(EZFP_PLEASE_WAIT, False, -1, False)

        Try

            ' The token is built from two module-level values and the request name
            ' "getdownloadparams", then escaped for a form body.
            Dim data As String = BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, "getdownloadparams")


            data = Uri.EscapeDataString(data)

            data = "token=" & data


            Dim request As HttpWebRequest = WebRequest.Create(My.Settings.DownloadParamsServerURL & "adminphp/ezfpdownloadurl.php")
            request.Referer = EZFPReferer
            request.UserAgent = EZFPUserAgent

            ' Set type to POST
            request.Method = "POST"
            ' After escaping, the data is plain ASCII, so its character count equals the number of
            ' bytes the writer sends.
            request.ContentLength = data.Length
            request.ContentType = "application/x-www-form-urlencoded"

            ' post data is sent as a stream
            Using writer As StreamWriter = New StreamWriter(request.GetRequestStream())
                writer.Write(data)
            End Using

            ' returned values are returned as a stream, then read into a string
            Dim responseString As String
            Using response As WebResponse = request.GetResponse()
                Using reader As StreamReader = New StreamReader(response.GetResponseStream())
                    responseString = reader.ReadToEnd()
                End Using
            End Using

            ' Decryption comes before the "ERROR" check, and an exception here also falls through
            ' to the fallback text.
            responseString = doUnecryptJSONServerResponse(responseString)

            If Not responseString.Contains("ERROR") Then

                Try

                    ReturnString = (responseString)


                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try

        ' This runs on success and on failure, because the outer Catch swallows all exceptions.
        showCursor(0)
        frmMain.displayStatus("", False, -1, False)


        Return ReturnString
    End Function


End Module
