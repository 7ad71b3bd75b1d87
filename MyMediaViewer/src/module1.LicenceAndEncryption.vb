Imports System.Data.EntityClient
Imports Microsoft.WindowsAPICodePack.Shell
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports WMPLib
Imports System.Drawing
Imports System.Drawing.Imaging
Imports MediaInfoNET

Imports Ionic.Zip
Imports System.Security.Cryptography
Imports System.Text

Partial Module module1

    Public Ge73AEW86f8eAcv7DAS97E4f As Integer
    Public Ge8dhfduFDef892fdfudifD4 As Integer
    Public DwWRMgFiMsadaGGaFFfXyJ As String
    Public aFFfXPtxMsaOAYhoyJCLRC As String
    Public N2hSSjvfHx1m6aQbwA8v6O2Nd As String
    Public MoXFr8XDLbhp23fa3k5pMLaV6 As String
    Public S23R7UbwSynranbl81Us0MTNb As String
    Public S33R7UbwSynranbl81Us0MTNb As String
    Public S53R7UbwSynranbl81Us0MTNb As String
    Public S73R7UbwSynranbl81Us0MTNb As String
    Public QWEROuff90wfuew0rfRFDWe90 As String
    Public FSDNFefh9e9w34FDFeere9944 As String


    Public Function RWEORewpr9085FSSe45(ByVal vdt As Date, ByVal strd As Boolean, ByVal eie As Boolean, ByVal isd As Boolean, Optional ByVal isloading As Boolean = False, Optional ByVal isslideshow As Boolean = False) As Boolean

        Dim lReturn As Boolean = False

        If ChvFltIBwmf4tPWU5mP5vl107 = False Then


            'need to get file when starting up, if user cancelled out of file then the registration values will be blank
            If (FHwWRMHxwkspGRWgAgPeJrdrb = "" Or NjgCLRCGicjZogFiMGvppBQZl = "") Then
                If isslideshow = False Then frmMain.displayStatus("Loading...", False, -1, False)
                IFdjhf97fenedEREffdiov97e = LocalAppDataFolder & "\" & DwWRMgFiMsadaGGaFFfXyJ & aFFfXPtxMsaOAYhoyJCLRC
                Qr3i98733y743hkiEE3RDJee(IFdjhf97fenedEREffdiov97e)
                lReturn = REd78ehfn8fye8eFJe9734j()

                If lReturn = False Then
                    IFdjhf97fenedEREffdiov97e = ""
                    Dim filesearch As String() = Directory.GetFiles(LocalAppDataFolder & "\", N2hSSjvfHx1m6aQbwA8v6O2Nd & aFFfXPtxMsaOAYhoyJCLRC)

                    For Each F As String In filesearch
                        Qr3i98733y743hkiEE3RDJee(F)
                        lReturn = REd78ehfn8fye8eFJe9734j()
                        If lReturn = True Then
                            IFdjhf97fenedEREffdiov97e = F
                            Exit For
                        Else
                            FHwWRMHxwkspGRWgAgPeJrdrb = ""
                            NjgCLRCGicjZogFiMGvppBQZl = ""
                        End If
                    Next

                End If
                If isslideshow = False Then frmMain.displayStatus("", False, -1, False)
            End If

            lReturn = REd78ehfn8fye8eFJe9734j()

            OyMqsav0v3TPUbvUb7T0r78NG = Not lReturn
            If (OyMqsav0v3TPUbvUb7T0r78NG) Then

                If (isd = False) Then
                    Try
                        If (File.Exists(LocalAppDataFolder & "\ezfp.ini")) Then
                            File.Delete(LocalAppDataFolder & "\ezfp.ini")
                        End If
                        WFEzQzeAlPAcSrnkUKBDXyzzr()

                        If (File.Exists(LocalAppDataFolder & "\ezfp.ini")) Then
                            Dim sr As StreamReader = New StreamReader(LocalAppDataFolder & "\ezfp.ini")
                            Dim infotouse As String = sr.ReadLine
                            sr.Close()
                            Dim splitXC4() As String = Split(infotouse, "/")
                            vdt = New Date(CInt(splitXC4(2)), CInt(splitXC4(0)), CInt(splitXC4(1)))
                        End If
                        If (File.Exists(LocalAppDataFolder & "\ezfp.ini")) Then File.Delete(LocalAppDataFolder & "\ezfp.ini")
                    Catch ex As Exception

                    End Try

                End If

                If doesRegistrationDBExist() = True Or getConfigValueByParam(V2b2WCunjKs5wa3aJD2SZt5aS) <> "" Then
                    KfhuxjeNJ0n3h4TlG073KcCFG(isloading)
                Else
                    If (getConfigValueByParam(LOb68XZ3Inokbw1PazGVc65lL) = "") Then

                        setEncryptedDateConfigValue(LOb68XZ3Inokbw1PazGVc65lL, vdt)
                        Etrg8FGSmngf97qfDFiebte9S = True
                    End If

                    Try

                        Dim dateSplit() As String = Split(GPrMeHgWJgYbWwrwGsdHpAbeC(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, getConfigValueByParam(LOb68XZ3Inokbw1PazGVc65lL)), "/")
                        Dim re_eval_date As Date = New Date(CInt(dateSplit(2)), CInt(dateSplit(0)), CInt(dateSplit(1)))


                        Dim drm As Integer = CInt(re_eval_date.AddDays(Ge73AEW86f8eAcv7DAS97E4f).Subtract(CDate(vdt)).TotalDays)
                        If drm <= 0 Then
                            KfhuxjeNJ0n3h4TlG073KcCFG(isloading)
                        ElseIf re_eval_date > CDate(vdt) And isd = False Then
                            ChvFltIBwmf4tPWU5mP5vl107 = True
                        ElseIf Pewi9fjfDFerklerpf7832Fer(isloading, drm) Then
                            KfhuxjeNJ0n3h4TlG073KcCFG(isloading)
                        Else
                            ChvFltIBwmf4tPWU5mP5vl107 = False
                        End If
                    Catch ex As Exception
                        End
                    End Try

                End If
            Else
                ChvFltIBwmf4tPWU5mP5vl107 = False
                ORVfh8effbAWE75fkereRT(Date.Today)
            End If
        End If

        Return lReturn

    End Function

    Public Sub ORVfh8effbAWE75fkereRT(ByVal d As DateTime)
        If Ench07BbJBZul3KZtdlP() Then
            Ai6LS9lcczmoMoOBBdxb()
            Return
        End If
        Dim license As String = ""
        Dim licensedate As DateTime

        vGOszVx1QbMlkpfUGB8F(license, licensedate)

        If license.Equals("Y") Then
            'check to see if license has expired, if so set to no.
            Dim re_eval_date As Date
            re_eval_date = licensedate
            Dim drm As Integer = CInt(re_eval_date.Subtract(CDate(d)).TotalDays)
            If drm < 0 Then
                'turn paid registration off
                Dim fullregkey = frmRegistration.txtRegKey1.Text & frmRegistration.txtRegKey2.Text & frmRegistration.txtRegKey3.Text & frmRegistration.txtRegKey4.Text & frmRegistration.txtRegKey5.Text

                ExecSQL(S73R7UbwSynranbl81Us0MTNb, New Object() {True, fullregkey})
                Ai6LS9lcczmoMoOBBdxb()
                Return
            Else
                QZNwKcR5kHLsHXkiDe78("Y", CDate(licensedate).Date.ToShortDateString())
            End If
        ElseIf license.Equals("L") Then
            QZNwKcR5kHLsHXkiDe78("L", "")
        Else
            QZNwKcR5kHLsHXkiDe78("N", "")
        End If

    End Sub

    Public Function Ni2BVfruV1M08kNvkqd3(ByVal regkey As String) As Boolean
        Dim regResult As Boolean = False

        Try

            'DO NOT MODIFY /////////////////////////////////////////////////
            Using connS As New SqlCeConnection()
                connS.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString

                Using comm As New SqlCeCommand(S23R7UbwSynranbl81Us0MTNb, connS) 'check for used reg key, if used don't reactivate trial cause user could reuse code for uninstall reinstall for free
                    comm.Parameters.Add("@regkey", SqlDbType.NVarChar, 25).Value = regkey
                    connS.Open()
                    If comm.ExecuteScalar = 1 Then
                        regResult = True
                    End If
                End Using
                connS.Close()
            End Using
            'DO NOT MODIFY /////////////////////////////////////////////////

        Catch ex As Exception

        End Try

        Return regResult

    End Function

    Public Sub vGOszVx1QbMlkpfUGB8F(ByRef l As String, ByRef ld As DateTime)
        Try
            Dim fullregkey = frmRegistration.txtRegKey1.Text & frmRegistration.txtRegKey2.Text & frmRegistration.txtRegKey3.Text & frmRegistration.txtRegKey4.Text & frmRegistration.txtRegKey5.Text
            If fullregkey.Trim.Length > 0 Then


                'get current paid license 
                Using connS As New SqlCeConnection()
                    connS.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString

                    'DO NOT MODIFY /////////////////////////////////////////////////
                    Using comm As New SqlCeCommand()
                        comm.Connection = connS
                        comm.CommandText = S33R7UbwSynranbl81Us0MTNb 'get license
                        comm.Parameters.Add("@regkey", SqlDbType.NVarChar, 25).Value = fullregkey
                        connS.Open()
                        Using rs As SqlCeDataReader = comm.ExecuteResultSet(ResultSetOptions.Scrollable)
                            If rs.HasRows Then
                                While rs.Read = True
                                    l = CType(rs("license"), String)
                                    ld = CType(rs("expirationdate"), Date)
                                End While
                            End If
                            rs.Close()
                        End Using
                    End Using
                    'DO NOT MODIFY /////////////////////////////////////////////////

                    connS.Close()

                End Using
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub QZNwKcR5kHLsHXkiDe78(ByVal l As String, ByVal ld As String)
        frmRegistration.lblLicense.Text = "License:" & doGetLicenseText(l, ld)

    End Sub

    Public Function doGetLicenseText(ByVal l As String, ByVal ld As String) As String
        Dim lic As String
        Select Case l
            Case "Y"
                lic = " Expires " & ld

            Case "L"
                lic = " Lifetime"

            Case Else
                If OyMqsav0v3TPUbvUb7T0r78NG = False Then
                    lic = " Registered"
                Else
                    lic = " " & MoXFr8XDLbhp23fa3k5pMLaV6
                End If

        End Select

        Return lic

    End Function

    Private Sub Ai6LS9lcczmoMoOBBdxb()

        ChvFltIBwmf4tPWU5mP5vl107 = True
        OyMqsav0v3TPUbvUb7T0r78NG = True
        ETu74bf67Fdf7vniawe7fErt8 = True
        JXuFfqItiTPFkhxoyYGRAOvsJ() 'uncheck reg key boxes if coming back to licensing screen
        QZNwKcR5kHLsHXkiDe78("N", "")
    End Sub

    Public Function Ench07BbJBZul3KZtdlP() As Boolean

        Dim lReturn = False
        Dim fullregkey = frmRegistration.txtRegKey1.Text & frmRegistration.txtRegKey2.Text & frmRegistration.txtRegKey3.Text & frmRegistration.txtRegKey4.Text & frmRegistration.txtRegKey5.Text
        If fullregkey.Trim.Length > 0 Then

            'get current paid license 
            Using connS As New SqlCeConnection()
                connS.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString

                'DO NOT MODIFY /////////////////////////////////////////////////
                Using comm As New SqlCeCommand()
                    comm.Connection = connS
                    comm.CommandText = S53R7UbwSynranbl81Us0MTNb 'get license
                    comm.Parameters.Add("@regkey", SqlDbType.NVarChar, 25).Value = fullregkey
                    connS.Open()
                    Using rs As SqlCeDataReader = comm.ExecuteResultSet(ResultSetOptions.Scrollable)
                        If rs.HasRows Then
                            While rs.Read = True
                                If CType(rs("expired"), Boolean) Then
                                    lReturn = True
                                End If
                            End While
                        End If
                        rs.Close()

                    End Using
                End Using
                'DO NOT MODIFY /////////////////////////////////////////////////

                connS.Close()

            End Using
        End If

        Return lReturn


    End Function

    Private Function Pewi9fjfDFerklerpf7832Fer(ByVal isloading As Boolean, ByVal drm As Integer) As Boolean
        Dim lshowWarning As Boolean
        If isloading = False Then
            lshowWarning = False
        ElseIf gEZFP_Screensaver Then
            lshowWarning = False

        Else
            Dim showcount As Integer = getConfigValueIntByParam(Nf9eErrwpWdc02DSwmn3szZwp, 0)
            showcount += 1
            'calculate a new value based on the current interval
            Dim calcTotal As Integer = Ge73AEW86f8eAcv7DAS97E4f - drm
            calcTotal = calcTotal * 3
            If calcTotal > showcount Then showcount = calcTotal

            setConfigValueByParam(Nf9eErrwpWdc02DSwmn3szZwp, CStr(showcount), Nothing, False, True)

            If showcount > Ge8dhfduFDef892fdfudifD4 Then
                lshowWarning = True
            Else
                lshowWarning = False
            End If

        End If

        Return lshowWarning

    End Function

    Private Sub KfhuxjeNJ0n3h4TlG073KcCFG(ByVal isloading As Boolean)
        ChvFltIBwmf4tPWU5mP5vl107 = True
        NBQGvCiKgjiGoLCRjwpcFZpgl()

        If (isloading = False) Then

            NHpMmXPs93x7B8r2derJ1ntHX()
            cleanupAndUnload("", False)

        End If

    End Sub

    Public Sub P3Pgz2aTZllxO7g6n2wuWe5QQ()
        frmMain.displayStatus("", False, -1, True)
        Dim nagmsg As String = My.Resources.p_message
        nagmsg = nagmsg.Replace(vbCrLf, "").Replace(vbTab, "")

        If File.Exists(LocalAppDataTempFolder & "\eazyflixpix_software_box_lightblue.png") = False Then
            My.Resources.eazyflixpix_software_box_lightblue.Save(getNativePath(LocalAppDataTempFolder & "\eazyflixpix_software_box_lightblue.png"), Imaging.ImageFormat.Png)
        End If

        Dim win_w As Integer = CInt(getDPIElementValue(0, 0, "t_window_width"))
        Dim win_h As Integer = CInt(getDPIElementValue(0, 0, "t_window_height"))

        If File.Exists(LocalAppDataFolder & "\" & DwWRMgFiMsadaGGaFFfXyJ & aFFfXPtxMsaOAYhoyJCLRC) Then
            nagmsg = nagmsg.Replace(QWEROuff90wfuew0rfRFDWe90, FSDNFefh9e9w34FDFeere9944)
        End If
        frmEZFPMessageBox.showEZFPMsgBox(nagmsg, 998, MsgBoxStyle.ApplicationModal, "EazyFlixPix", "", False, False, frmMain, 0, "", True, 0, False, 0, New Size(If(Screen.FromControl(frmMain).WorkingArea.Width < 2000, 900, 1000), If(Screen.FromControl(frmMain).WorkingArea.Height < 2000, 450, 550)), False, False, Nothing, False, "", False, False, "", True, False, False, False)
        If (frmEZFPMessageBox.ezfpResultKey = 9000) Then
            frmRegistration.ShowDialog()
        End If
        If g_ApplicationExit <> 99 Then
            If bLoadInitComplete Then
                cleanupAndUnload("", False)
            End If
        End If

    End Sub

    Public Function REd78ehfn8fye8eFJe9734j() As Boolean
        Dim lReturn As Boolean = False
        If (FHwWRMHxwkspGRWgAgPeJrdrb = "" Or NjgCLRCGicjZogFiMGvppBQZl = "") Then Return lReturn
        Try


            If ZjcCiipGRQjlZFopvZBwgMgGF = "" Then
                'file is empty
                BwojQvSdZpgRCijicGlFBCLZp()
            End If

            Dim regnumber As String
            Dim regfullenc As String


            'regular unregistered
            regfullenc = FHwWRMHxwkspGRWgAgPeJrdrb
            regnumber = BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, ZjcCiipGRQjlZFopvZBwgMgGF)

            If NjgCLRCGicjZogFiMGvppBQZl = GetSha1Hash(PtOAYhoxilRvkGGaFFfXyJJuq & regnumber & regfullenc) Then
                'regular unregistered
                lReturn = True
                PFkhxoJXuFfqItiTyYGRAOvsJ()

            Else
                regnumber = BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, SyrIHmzayCuMOGGvLutVLQvkg())
                If NjgCLRCGicjZogFiMGvppBQZl = GetSha1Hash(PtOAYhoxilRvkGGaFFfXyJJuq & regnumber & regfullenc) Then
                    'paid registration/licensing
                    regnumber = BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, ZjcCiipGRQjlZFopvZBwgMgGF)
                    NjgCLRCGicjZogFiMGvppBQZl = GetSha1Hash(PtOAYhoxilRvkGGaFFfXyJJuq & regnumber & regfullenc)
                    PFkhxoJXuFfqItiTyYGRAOvsJ()
                    lReturn = True
                Else
                    lReturn = False
                End If
            End If
        Catch ex As Exception
            lReturn = False
        End Try


        Return lReturn
    End Function

    Private Sub JXuFfqItiTPFkhxoyYGRAOvsJ()
        frmRegistration.txtRegKey1.Text = ""
        frmRegistration.txtRegKey2.Text = ""
        frmRegistration.txtRegKey3.Text = ""
        frmRegistration.txtRegKey4.Text = ""
        frmRegistration.txtRegKey5.Text = ""
        frmRegistration.txtRegKey1.Enabled = True
        frmRegistration.txtRegKey2.Enabled = True
        frmRegistration.txtRegKey3.Enabled = True
        frmRegistration.txtRegKey4.Enabled = True
        frmRegistration.txtRegKey5.Enabled = True
        frmRegistration.cbPaste.Enabled = True


        frmRegistration.cbValidateRegKey.Visible = True
        frmRegistration.SetRegistrationCheck(False)

    End Sub

    Private Sub PFkhxoJXuFfqItiTyYGRAOvsJ()

        Dim regnumber As String
        regnumber = GPrMeHgWJgYbWwrwGsdHpAbeC(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, FHwWRMHxwkspGRWgAgPeJrdrb)

        frmRegistration.txtRegKey1.Text = Mid(regnumber, 1, 5)
        frmRegistration.txtRegKey2.Text = Mid(regnumber, 6, 5)
        frmRegistration.txtRegKey3.Text = Mid(regnumber, 11, 5)
        frmRegistration.txtRegKey4.Text = Mid(regnumber, 16, 5)
        frmRegistration.txtRegKey5.Text = Mid(regnumber, 21, 5)
        frmRegistration.txtRegKey1.Enabled = False
        frmRegistration.txtRegKey2.Enabled = False
        frmRegistration.txtRegKey3.Enabled = False
        frmRegistration.txtRegKey4.Enabled = False
        frmRegistration.txtRegKey5.Enabled = False
        frmRegistration.cbPaste.Enabled = False

        frmRegistration.cbValidateRegKey.Visible = False
        frmRegistration.SetRegistrationCheck(True)

    End Sub

    Private Function TRgfgfr9e8QcxAw45Uythffdss4(ByVal MbniER348feePReee908 As String) As String
        TRgfgfr9e8QcxAw45Uythffdss4 = System.Text.RegularExpressions.Regex.Replace(MbniER348feePReee908, "[^a-zA-Z0-9]", "")
    End Function

    Public Function RqOyYAlGGolRhxZkiFJHkvXfJ(input As String, pass As String) As String
        Dim AES As New System.Security.Cryptography.RijndaelManaged
        Dim Hash_AES As New System.Security.Cryptography.MD5CryptoServiceProvider
        Try
            Dim hash(31) As Byte
            Dim temp As Byte() = Hash_AES.ComputeHash(System.Text.Encoding.ASCII.GetBytes(pass))
            Array.Copy(temp, 0, hash, 0, 16)
            Array.Copy(temp, 0, hash, 15, 16)
            AES.Key = hash
            AES.Mode = Security.Cryptography.CipherMode.ECB
            Dim DESEncrypter As System.Security.Cryptography.ICryptoTransform = AES.CreateEncryptor
            Dim Buffer As Byte() = System.Text.Encoding.ASCII.GetBytes(input)
            RqOyYAlGGolRhxZkiFJHkvXfJ = System.Convert.ToBase64String(DESEncrypter.TransformFinalBlock(Buffer, 0, Buffer.Length))
        Catch ex As Exception

        End Try
    End Function

    Public Function FXerzUvUyUckQErFKnAPepDAl(input As String, pass As String) As String
        Dim AES As New System.Security.Cryptography.RijndaelManaged
        Dim Hash_AES As New System.Security.Cryptography.MD5CryptoServiceProvider
        Try
            Dim hash(31) As Byte
            Dim temp As Byte() = Hash_AES.ComputeHash(System.Text.Encoding.ASCII.GetBytes(pass))
            Array.Copy(temp, 0, hash, 0, 16)
            Array.Copy(temp, 0, hash, 15, 16)
            AES.Key = hash
            AES.Mode = Security.Cryptography.CipherMode.ECB
            Dim DESDecrypter As System.Security.Cryptography.ICryptoTransform = AES.CreateDecryptor
            Dim Buffer As Byte() = System.Convert.FromBase64String(input)
            FXerzUvUyUckQErFKnAPepDAl = System.Text.Encoding.ASCII.GetString(DESDecrypter.TransformFinalBlock(Buffer, 0, Buffer.Length))
        Catch ex As Exception

        End Try
    End Function

    Public Function GPrMeHgWJgYbWwrwGsdHpAbeC(prm_key As String, prm_iv As String, prm_text_to_decrypt As String)

        Dim sEncryptedString As String = prm_text_to_decrypt

        Dim myRijndael As RijndaelManaged = New RijndaelManaged()
        myRijndael.Padding = PaddingMode.Zeros
        myRijndael.Mode = CipherMode.CBC
        myRijndael.KeySize = 256
        myRijndael.BlockSize = 256

        Dim key() As Byte
        Dim IV() As Byte

        key = System.Text.Encoding.ASCII.GetBytes(prm_key)
        IV = System.Text.Encoding.ASCII.GetBytes(prm_iv)

        Dim decryptor As ICryptoTransform = myRijndael.CreateDecryptor(key, IV)

        Dim sEncrypted As Byte() = Convert.FromBase64String(sEncryptedString)

        Dim fromEncrypt() As Byte = New Byte(sEncrypted.Length) {}

        Dim msDecrypt As MemoryStream = New MemoryStream(sEncrypted)
        Dim csDecrypt As CryptoStream = New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Read)

        csDecrypt.Read(fromEncrypt, 0, fromEncrypt.Length)

        Return System.Text.Encoding.ASCII.GetString(fromEncrypt).TrimEnd(ControlChars.NullChar)

    End Function

    Public Function BVLtHgzIyfyukMGGvNmCrHuvL(prm_key As String, prm_iv As String, prm_text_to_encrypt As String)

        Dim sToEncrypt As String = prm_text_to_encrypt

        Dim myRijndael As RijndaelManaged = New RijndaelManaged()
        myRijndael.Padding = PaddingMode.Zeros
        myRijndael.Mode = CipherMode.CBC
        myRijndael.KeySize = 256
        myRijndael.BlockSize = 256

        Dim encrypted() As Byte
        Dim toEncrypt() As Byte
        Dim key() As Byte
        Dim IV() As Byte

        key = System.Text.Encoding.ASCII.GetBytes(prm_key)
        IV = System.Text.Encoding.ASCII.GetBytes(prm_iv)

        Dim encryptor As ICryptoTransform = myRijndael.CreateEncryptor(key, IV)

        Dim msEncrypt As MemoryStream = New MemoryStream()
        Dim csEncrypt As CryptoStream = New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)

        toEncrypt = System.Text.Encoding.ASCII.GetBytes(sToEncrypt)

        csEncrypt.Write(toEncrypt, 0, toEncrypt.Length)
        csEncrypt.FlushFinalBlock()

        encrypted = msEncrypt.ToArray()

        Return (Convert.ToBase64String(encrypted))

    End Function


End Module
