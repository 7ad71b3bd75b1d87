' Registers a licence key with the vendor server, stores the licence it returns, and reports
' plugin choices through a series of form-encoded POST requests. Every request body is built the
' same way: a payload is passed to BVLtHgzIyfyukMGGvNmCrHuvL with the two module strings
' Jl2ucGmkdKP3Y5l0tb9PkUkS9 and GoHfUAq9Utf5g44F0oAMcvYld, escaped, and sent as one token field.
' TprAEXzDAUFyepckUzvQlnKPr first calls Iru97erBLgpFZMfj88rgh(True) as a server probe, then posts
' the key with a random stoken and checks the JSON reply. On success it calls
' Iru97erBLgpFZMfj88rgh(False) to store the licence before restarting. Iru97erBLgpFZMfj88rgh reads
' the key from the five registration text boxes rather than from an argument, so those boxes must
' hold the same key.
Imports System.IO
Imports System.Net
Imports System.Text

Partial Module module1

    ''' <summary>
    ''' These two strings are the first two arguments to every BVLtHgzIyfyukMGGvNmCrHuvL and
    ''' GPrMeHgWJgYbWwrwGsdHpAbeC call in this module. Nothing here assigns them, so they must be
    ''' set before any request is made.
    ''' </summary>
    Public Jl2ucGmkdKP3Y5l0tb9PkUkS9 As String
    Public GoHfUAq9Utf5g44F0oAMcvYld As String
    Public Sub TprAEXzDAUFyepckUzvQlnKPr(ByVal regKey As String)
        showCursor(1)
        ' Static, so the count lives for the whole process and builds up across separate
        ' registration attempts, not just within one call.
        Static errorCount As Integer = 0
        Try
            regKey = TRgfgfr9e8QcxAw45Uythffdss4(regKey)
            ' After normalising, the key must be exactly 25 characters, which is the same length
            ' Iru97erBLgpFZMfj88rgh expects from the five text boxes joined together.
            If regKey.Length <> 25 Then
                frmEZFPMessageBox.showEZFPMsgBox(S83R7UbwSynranbl81Us0MTNb, MsgBoxStyle.Critical)
                Exit Sub
            ElseIf Ench07BbJBZul3KZtdlP() Then
                frmEZFPMessageBox.showEZFPMsgBox(S93R7UbwSynranbl81Us0MTNb, MsgBoxStyle.Critical)
                Exit Sub
            ElseIf Iru97erBLgpFZMfj88rgh(True) Then
                ' The server must echo this number back in SToken. For example, sending 1234 and
                ' getting 0 back fails the check below with Unable to validate credentials.
                Dim stoken As Integer = getRnd(5000, True)
                ' Before it is transformed, the payload looks like regkey=<25
                ' characters>&stoken=<number>.
                Dim token As String = BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, "regkey=" & regKey & "&stoken=" & stoken)
                ' The transformed token goes into a form-urlencoded body, so characters such as +
                ' or = must be escaped or the server would split or alter the field.
                token = Uri.EscapeDataString(token)
                token = "token=" & token
                Dim request As HttpWebRequest = WebRequest.Create(S43R7UbwSynranbl81Us0MTNb)
                request.Referer = EZFPReferer
                request.UserAgent = EZFPUserAgent
                request.Method = "POST"
                ' After EscapeDataString the body is plain ASCII, so the character count matches
                ' the number of bytes the UTF-8 StreamWriter sends.
                request.ContentLength = token.Length
                request.ContentType = "application/x-www-form-urlencoded"
                Dim sw As StreamWriter = New StreamWriter(request.GetRequestStream)
                sw.Write(token)
                sw.Close()
                Dim reader As StreamReader = New StreamReader(request.GetResponse.GetResponseStream)
                Dim sResponse As String = reader.ReadToEnd
                reader.Close()
                request.GetResponse.Close()
                ' An empty string comes back if decoding fails or the marker is missing.
                ' Deserialising it then throws, which lands in the Catch and shows the
                ' Internet-connection message.
                sResponse = doUnecryptJSONServerResponse(sResponse)
                ' UTF-16 bytes are fine here because DataContractJsonSerializer detects UTF-16 as
                ' well as UTF-8 encodings in its input stream.
                Dim enc As UnicodeEncoding = New UnicodeEncoding
                Dim ser As New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(EZCommToken))
                Dim stream As System.IO.MemoryStream = New MemoryStream(enc.GetBytes(sResponse))
                Dim obj As EZCommToken = CType(ser.ReadObject(stream), EZCommToken)
                showCursor(0)
                ' ErrorMsg is tested before Success, so any error text wins even if Success is
                ' true. A Nothing ErrorMsg throws here and goes to the Catch.
                If obj.ErrorMsg.Length > 0 Then
                    ' E0002 offers reauthorisation instead of counting an error, so an
                    ' already-registered key never moves toward the shutdown limit.
                    If obj.ErrorMsg = "E0002" Then
                        If frmEZFPMessageBox.showEZFPMsgBox("This key has already been registered." _
                                                            & vbCrLf & vbCrLf _
                                                            & "Do you need to reauthorize this key?" _
                                                            & vbCrLf & vbCrLf _
                                                            & "Select <b>Yes</b> to enter the email address used when this key was created.", MsgBoxStyle.Question, MsgBoxStyle.YesNo, , , False, False, , , "", True) = MsgBoxResult.Yes Then
                            Dim emailaddress As String = Trim(frmEZFPMessageBox.showEZFPInputBox("Please enter the email address you used when you purchased this key:", "Enter email address", , MsgBoxStyle.Information, MsgBoxStyle.OkCancel))
                            If emailaddress <> "" Then
                                ' The confirmation appears only when this call returns True. An
                                ' empty or cancelled email address skips it silently.
                                If KMGhPPeWCgprxsdHHRkbJRwwW(regKey, emailaddress) Then
                                    frmEZFPMessageBox.showEZFPMsgBox("A reauthorization email has been sent to <b>" & emailaddress & "</b>." _
                                                                     & vbCrLf & vbCrLf _
                                                                     & "Please follow the instructions in it.", MsgBoxStyle.Information, , , , , , , , "", True)
                                End If
                            End If
                        End If
                    Else
                        frmEZFPMessageBox.showEZFPMsgBox(obj.ErrorMsg, MsgBoxStyle.Critical)
                        errorCount += 1
                        ' Only errors other than E0002 are counted. On the fifteenth, End stops
                        ' the process at once, with no cleanup call.
                        If errorCount >= 15 Then
                            End
                        End If
                    End If
                ElseIf obj.Success = False Then
                    frmEZFPMessageBox.showEZFPMsgBox("Unknown error", MsgBoxStyle.Critical)
                ElseIf stoken <> obj.SToken Then
                    frmEZFPMessageBox.showEZFPMsgBox("Unable to validate credentials", MsgBoxStyle.Critical)
                ElseIf Iru97erBLgpFZMfj88rgh(False) Then
                    FHwWRMHxwkspGRWgAgPeJrdrb = BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, regKey)
                    NjgCLRCGicjZogFiMGvppBQZl = IzBAKlvSprnzkrEFcyXzDQUPA(regKey)
                    KGRit98t454nnoLmHtcMxro(2)
                    showCursor(0)
                    frmRegistration.SetRegistrationCheck(True)
                    frmEZFPMessageBox.showEZFPMsgBox("Congratulations you've successfully registered!" _
                                                     & vbCrLf & vbCrLf _
                                                     & "RenreTec will now be restarted", MsgBoxStyle.Information)
                    ' This line is reached only on the fully successful path, after the licence
                    ' was stored and the registration check was set.
                    cleanupAndUnload("1")
                Else
                    showCursor(0)
                    frmEZFPMessageBox.showEZFPMsgBox("Error: 109265 - Unable to validate credentials", MsgBoxStyle.Critical)
                End If
            Else
                showCursor(0)
                frmEZFPMessageBox.showEZFPMsgBox("Error: 109264 - Unable to validate credentials", MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            showCursor(0)
            frmEZFPMessageBox.showEZFPMsgBox("Unknown error. Please make sure you have an Internet connection to register.", MsgBoxStyle.Critical)
        End Try
        showCursor(0)
    End Sub

    ''' <summary>
    ''' Transforms the reply with GPrMeHgWJgYbWwrwGsdHpAbeC and keeps the text before the last
    ''' "[???]" marker, so '{"Success":true}[???]xyz' gives '{"Success":true}'. With no marker,
    ''' LastIndexOf returns -1, Substring throws, and an empty string is returned.
    ''' </summary>
    Private Function doUnecryptJSONServerResponse(ByVal json As String) As String
        Dim ret As String = ""
        Try
            json = GPrMeHgWJgYbWwrwGsdHpAbeC(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, json)
            ret = json.Substring(0, json.LastIndexOf("[???]"))
        Catch ex As Exception
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Set only on successful registration: the transformed key, and the value
    ''' IzBAKlvSprnzkrEFcyXzDQUPA derives from the same key.
    ''' </summary>
    Public FHwWRMHxwkspGRWgAgPeJrdrb As String
    Public NjgCLRCGicjZogFiMGvppBQZl As String

    ''' <summary>
    ''' Returns False on any exception, on a short key, or on a reply containing error. With
    ''' testconnection False it also requires a parsable licence reply, which it then stores.
    ''' </summary>
    Public Function Iru97erBLgpFZMfj88rgh(ByVal testconnection As Boolean) As Boolean
        Dim ret As Boolean = False
        Try
            Dim regkey As String = ""
            Try
                ' If the form cannot be read, regkey stays empty and the length check below
                ' returns False without any request.
                regkey = frmRegistration.txtRegKey1.Text & frmRegistration.txtRegKey2.Text & frmRegistration.txtRegKey3.Text & frmRegistration.txtRegKey4.Text & frmRegistration.txtRegKey5.Text
            Catch ex As Exception
            End Try
            If regkey.Length = 25 Then
                ' A key that Ni2BVfruV1M08kNvkqd3 accepts skips the server completely and returns
                ' True, whatever testconnection is.
                If Ni2BVfruV1M08kNvkqd3(regkey) = False Then
                    Dim token As String = BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, "regkey=" & regkey)
                    token = Uri.EscapeDataString(token)
                    token = "token=" & token
                    Dim request As HttpWebRequest = WebRequest.Create(My.Settings.VendorServerURL & "adminphp/ezfpconfig.php")
                    request.Referer = EZFPReferer
                    request.UserAgent = EZFPUserAgent
                    request.Method = "POST"
                    request.ContentLength = token.Length
                    request.ContentType = "application/x-www-form-urlencoded"
                    Dim sw As StreamWriter = New StreamWriter(request.GetRequestStream)
                    sw.Write(token)
                    sw.Close()
                    Dim reader As StreamReader = New StreamReader(request.GetResponse.GetResponseStream)
                    Dim sResponse As String = reader.ReadToEnd
                    reader.Close()
                    request.GetResponse.Close()
                    sResponse = GPrMeHgWJgYbWwrwGsdHpAbeC(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, sResponse)
                    ' The check ignores case, so Error, ERROR and error all yield False.
                    If LCase(sResponse).Contains("error") = False Then
                        If testconnection Then
                            ret = True
                        Else
                            Try
                                Dim pc As String = ""
                                Dim expirationdate As Date
                                ' The reply is expected as a code, a space, then a year-month-day
                                ' date. A reply of Y followed by a date gives an expiration 365
                                ' days after that date.
                                Dim license() As String = Split(sResponse, " ")
                                pc = license(0)
                                If pc Is Nothing Then pc = ""
                                ' Only codes Y and L are stored. Any other code leaves ret False.
                                If pc.Equals("Y") Or pc.Equals("L") Then
                                    Dim dateparts() As String = Split(license(1), "-")
                                    ' The string parts are converted implicitly to Integer. A
                                    ' malformed or missing date throws, and the inner Catch leaves
                                    ' ret False.
                                    expirationdate = New Date(dateparts(0), dateparts(1), dateparts(2))
                                    expirationdate = expirationdate.AddDays(365)
                                    ' The licence is stored as not expired, and
                                    ' ORVfh8effbAWE75fkereRT is then given today's date.
                                    IGPBszOACbwQL6RqpB04(regkey, pc, expirationdate, False)
                                    ORVfh8effbAWE75fkereRT(Date.Today)
                                    ret = True
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                Else
                    ret = True
                End If
            End If
        Catch ex As Exception
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Writes through ExecSQL using statement S63R7UbwSynranbl81Us0MTNb, unless
    ''' Ni2BVfruV1M08kNvkqd3 accepts the key. None of the ByRef arguments is reassigned.
    ''' </summary>
    Public Sub IGPBszOACbwQL6RqpB04(ByRef regkey As String, ByRef license As String, ByRef expirationdate As Date, ByRef expired As Boolean)
        If Ni2BVfruV1M08kNvkqd3(regkey) = False Then
            ExecSQL(S63R7UbwSynranbl81Us0MTNb, regkey, license, expirationdate, expired)
        End If
    End Sub

    Public Sub doPluginValidation(Optional ByVal _flag As Integer = -1)
        Try
            ' The value is set to X before the request goes out, so this runs once per
            ' configuration and a failed POST is never retried on later calls.
            If getConfigValueByParam("pluginvalidation") = "" Then
                setConfigValueByParam("pluginvalidation", "X")
                Dim flag As Integer = 0
                If _flag = -1 Then
                    ' Flag encoding: 3 means both boxes are checked, 1 means chkInstallKLite only,
                    ' 2 means chkInstallAdultPlugin only, and 0 means neither.
                    If frmSettings.chkInstallKLite.Checked And frmSettings.chkInstallAdultPlugin.Checked Then
                        flag = 3
                    ElseIf frmSettings.chkInstallKLite.Checked Then
                        flag = 1
                    ElseIf frmSettings.chkInstallAdultPlugin.Checked Then
                        flag = 2
                    End If
                Else
                    ' Any explicit argument other than -1 skips the checkboxes and is sent exactly
                    ' as given.
                    flag = _flag
                End If
                Dim token As String = BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, "flag=" & flag)
                token = Uri.EscapeDataString(token)
                token = "token=" & token
                Dim request As HttpWebRequest = WebRequest.Create(My.Settings.VendorServerURL & "adminphp/ezfp-plugin-validation.php")
                request.Referer = EZFPReferer
                request.UserAgent = EZFPUserAgent
                request.Method = "POST"
                request.ContentLength = token.Length
                request.ContentType = "application/x-www-form-urlencoded"
                Dim sw As StreamWriter = New StreamWriter(request.GetRequestStream)
                sw.Write(token)
                sw.Close()
                sw.Dispose()
                Dim reader As StreamReader = New StreamReader(request.GetResponse.GetResponseStream)
                Dim sResponse As String = reader.ReadToEnd
                reader.Close()
                reader.Dispose()
                request.GetResponse.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Posts a fixed payload. On a successful JSON reply it turns on ShowWizardPlugins, saves
    ''' settings and refreshes the category page. Unlike the registration reply, this response is
    ''' deserialised without the GPrMeHgWJgYbWwrwGsdHpAbeC step.
    ''' </summary>
    Private Sub validateNewUserPlugin()
        Try
            Dim token As String = BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, "validatenewuser")
            token = Uri.EscapeDataString(token)
            token = "token=" & token
            Dim request As HttpWebRequest = WebRequest.Create(My.Settings.VendorServerURL & "adminphp/ezfp_newuser_validation.php")
            request.Referer = EZFPReferer
            request.UserAgent = EZFPUserAgent
            request.Method = "POST"
            request.ContentLength = token.Length
            request.ContentType = "application/x-www-form-urlencoded"
            Dim sw As StreamWriter = New StreamWriter(request.GetRequestStream)
            sw.Write(token)
            sw.Close()
            sw.Dispose()
            Dim reader As StreamReader = New StreamReader(request.GetResponse.GetResponseStream)
            Dim sResponse As String = reader.ReadToEnd
            reader.Close()
            reader.Dispose()
            request.GetResponse.Close()

            Dim enc As UnicodeEncoding = New UnicodeEncoding
            Dim ser As New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(EZCommToken))
            Dim stream As System.IO.MemoryStream = New MemoryStream(enc.GetBytes(sResponse))
            Dim obj As EZCommToken = CType(ser.ReadObject(stream), EZCommToken)
            If obj.Success Then
                My.Settings.ShowWizardPlugins = True
                My.Settings.Save()
                frmMain.doRaiseVideoCategoryPageEvent()
            End If

            ' The stream is closed only on the normal path. Any exception before this point skips
            ' it and is swallowed.
            stream.Close()
            stream.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' S43R7UbwSynranbl81Us0MTNb is the registration URL, S63R7UbwSynranbl81Us0MTNb the statement
    ''' passed to ExecSQL, and S83R7UbwSynranbl81Us0MTNb and S93R7UbwSynranbl81Us0MTNb the
    ''' wrong-length and Ench07BbJBZul3KZtdlP rejection messages.
    ''' </summary>
    Public S43R7UbwSynranbl81Us0MTNb As String
    Public S63R7UbwSynranbl81Us0MTNb As String
    Public S83R7UbwSynranbl81Us0MTNb As String
    Public S93R7UbwSynranbl81Us0MTNb As String

End Module
