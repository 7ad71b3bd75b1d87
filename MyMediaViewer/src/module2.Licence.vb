Imports System.IO

''' <summary>
''' Licence, trial and registration state. The checks themselves are module1's (RWEORewpr9085FSSe45,
''' ORVfh8effbAWE75fkereRT, TprAEXzDAUFyepckUzvQlnKPr, ...); this part holds their flags, the values
''' they work with and the accessors and notices the forms use.
''' </summary>
Partial Module module2

#Region "State"

    ''' <summary>Restricted: the trial has ended or the paid licence has lapsed.</summary>
    Public ChvFltIBwmf4tPWU5mP5vl107 As Boolean = False
    ''' <summary>Unregistered until a registration file validates (REd78ehfn8fye8eFJe9734j).</summary>
    Public OyMqsav0v3TPUbvUb7T0r78NG As Boolean = True
    ''' <summary>Set when the trial start date was written on this run.</summary>
    Public Etrg8FGSmngf97qfDFiebte9S As Boolean = False
    ''' <summary>Set when an expired paid licence turned the program back to unregistered.</summary>
    Public ETu74bf67Fdf7vniawe7fErt8 As Boolean = False
    ''' <summary>Registration file that was loaded ("" when none validated).</summary>
    Public IFdjhf97fenedEREffdiov97e As String = ""
    ''' <summary>Preview build: shows the preview label and asks the update server for the new-user flag.</summary>
    Public pftuDSAWeiwoowpew89QW As Boolean = False
    ''' <summary>Screensaver mode, which has been removed (frmSplash -slideshow); the nag count always runs.</summary>
    Public gEZFP_Screensaver As Boolean = False
    Public Const EZFP_IS_BETA As Boolean = False

    ''' <summary>
    ''' Values of module1's licence code: key and IV of the token encryption, registration file
    ''' name, configsettings parameter names, trial length, SQL of the registration table. Set when
    ''' module2 is first used (frmSplash_Load), before any licence routine runs.
    ''' </summary>
    Private l_licenseValuesSet As Boolean = doInitLicenseValues()

    Private Function doInitLicenseValues() As Boolean
        Try
            Jl2ucGmkdKP3Y5l0tb9PkUkS9 = KeyFragmentA
            GoHfUAq9Utf5g44F0oAMcvYld = KeyFragmentB
            Qe98ferMv908eweRXc0sSDwe9 = My.Resources.p_crypt
            PtOAYhoxilRvkGGaFFfXyJJuq = Code01
            LOb68XZ3Inokbw1PazGVc65lL = Code02
            V2b2WCunjKs5wa3aJD2SZt5aS = Code03
            Nf9eErrwpWdc02DSwmn3szZwp = Code04
            DwWRMgFiMsadaGGaFFfXyJ = Code05
            N2hSSjvfHx1m6aQbwA8v6O2Nd = "*"
            aFFfXPtxMsaOAYhoyJCLRC = ".ezreg"
            Ge73AEW86f8eAcv7DAS97E4f = 30
            Ge8dhfduFDef892fdfudifD4 = 100
            MoXFr8XDLbhp23fa3k5pMLaV6 = "Trial"
            ' The nag text (p_message) when a registration file exists that does not validate here.
            QWEROuff90wfuew0rfRFDWe90 = "Your EazyFlixPix trial has ended"
            FSDNFefh9e9w34FDFeere9944 = "Your EazyFlixPix registration is not valid on this computer"
            S43R7UbwSynranbl81Us0MTNb = My.Settings.RegistrationServerURL
            S83R7UbwSynranbl81Us0MTNb = "Please enter the 25 characters of your registration key."
            S93R7UbwSynranbl81Us0MTNb = "This registration key has expired."
            S13R7UbwSynranbl81Us0MTNb = "SELECT regkey, license, expirationdate, expired FROM registration"
            S23R7UbwSynranbl81Us0MTNb = "SELECT COUNT(*) FROM registration WHERE regkey = @regkey"
            S33R7UbwSynranbl81Us0MTNb = "SELECT license, expirationdate FROM registration WHERE regkey = @regkey"
            S53R7UbwSynranbl81Us0MTNb = "SELECT expired FROM registration WHERE regkey = @regkey"
            S63R7UbwSynranbl81Us0MTNb = "INSERT INTO registration (regkey, license, expirationdate, expired) VALUES ({0}, {1}, {2}, {3})"
            S73R7UbwSynranbl81Us0MTNb = "UPDATE registration SET expired = {0} WHERE regkey = {1}"
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

#End Region

#Region "Accessors"

    ' Restricted (trial ended or licence lapsed).
    Public ReadOnly Property g_isExpired As Boolean
        Get
            Return ChvFltIBwmf4tPWU5mP5vl107
        End Get
    End Property
    Public ReadOnly Property g_isLicenseRestricted As Boolean
        Get
            Return ChvFltIBwmf4tPWU5mP5vl107
        End Get
    End Property
    Public ReadOnly Property g_LicenseRestricted As Boolean
        Get
            Return ChvFltIBwmf4tPWU5mP5vl107
        End Get
    End Property
    Public ReadOnly Property isLicenseRestricted As Boolean
        Get
            Return ChvFltIBwmf4tPWU5mP5vl107
        End Get
    End Property
    Public ReadOnly Property isFeatureRestricted As Boolean
        Get
            Return ChvFltIBwmf4tPWU5mP5vl107
        End Get
    End Property
    Public ReadOnly Property g_bRestrictedMode As Boolean
        Get
            Return ChvFltIBwmf4tPWU5mP5vl107
        End Get
    End Property
    Public ReadOnly Property g_bFeatureLocked As Boolean
        Get
            Return ChvFltIBwmf4tPWU5mP5vl107
        End Get
    End Property
    Public ReadOnly Property gFeatureLocked As Boolean
        Get
            Return ChvFltIBwmf4tPWU5mP5vl107
        End Get
    End Property
    Public ReadOnly Property g_appLocked As Boolean
        Get
            Return ChvFltIBwmf4tPWU5mP5vl107
        End Get
    End Property
    Public ReadOnly Property bIsRestrictedEdition As Boolean
        Get
            Return ChvFltIBwmf4tPWU5mP5vl107
        End Get
    End Property
    Public ReadOnly Property gEZFP_IsDemoMode As Boolean
        Get
            Return ChvFltIBwmf4tPWU5mP5vl107
        End Get
    End Property
    Public ReadOnly Property isClientBlocked As Boolean
        Get
            Return ChvFltIBwmf4tPWU5mP5vl107
        End Get
    End Property

    ' Unregistered (running as the trial).
    Public ReadOnly Property g_isUnlicensed As Boolean
        Get
            Return OyMqsav0v3TPUbvUb7T0r78NG
        End Get
    End Property
    Public ReadOnly Property isUnregisteredVersion As Boolean
        Get
            Return OyMqsav0v3TPUbvUb7T0r78NG
        End Get
    End Property
    Public ReadOnly Property IsUnregistered As Boolean
        Get
            Return OyMqsav0v3TPUbvUb7T0r78NG
        End Get
    End Property
    Public ReadOnly Property IsTrialVersion As Boolean
        Get
            Return OyMqsav0v3TPUbvUb7T0r78NG
        End Get
    End Property
    Public ReadOnly Property bIsTrialVersion As Boolean
        Get
            Return OyMqsav0v3TPUbvUb7T0r78NG
        End Get
    End Property

    ''' <summary>Licence text of the trial, as the registration window shows it.</summary>
    Public ReadOnly Property TrialLicenseText As String
        Get
            Return doGetLicenseText("N", "").Trim
        End Get
    End Property

#End Region

#Region "Notices"

    ''' <summary>
    ''' A feature the restricted program does not offer: the program's trial-ended message, which
    ''' offers the registration window (P3Pgz2aTZllxO7g6n2wuWe5QQ, as a rating does).
    ''' </summary>
    Public Sub showLicenseRestrictedMessage()
        P3Pgz2aTZllxO7g6n2wuWe5QQ()
    End Sub
    Public Sub showLicenseRestrictionMessage()
        showLicenseRestrictedMessage()
    End Sub
    Public Sub showRestrictedModeNotice()
        showLicenseRestrictedMessage()
    End Sub
    Public Sub showRestrictedFeatureNotice()
        showLicenseRestrictedMessage()
    End Sub
    Public Sub showRestrictedEditionMessage()
        showLicenseRestrictedMessage()
    End Sub
    Public Sub showFeatureLockedNotice()
        showLicenseRestrictedMessage()
    End Sub
    Public Sub expired_function()
        showLicenseRestrictedMessage()
    End Sub
    Public Sub doShowAppLockedMessage()
        showLicenseRestrictedMessage()
    End Sub
    Public Sub showEZFPDemoModeMessage()
        showLicenseRestrictedMessage()
    End Sub
    Public Sub doHandleBlockedClient()
        showLicenseRestrictedMessage()
    End Sub

    ''' <summary>
    ''' A feature of the registered program: says so and offers the registration window.
    ''' </summary>
    Public Sub showRegistrationPrompt()
        If frmEZFPMessageBox.showEZFPMsgBox("This feature is available in the registered version of EazyFlixPix." & vbCrLf & vbCrLf _
                                            & "Would you like to enter a registration key?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True) = MsgBoxResult.Yes Then
            frmRegistration.ShowDialog()
        End If
    End Sub
    Public Sub showUnregisteredMessage()
        showRegistrationPrompt()
    End Sub
    Public Sub showTrialVersionNotice()
        showRegistrationPrompt()
    End Sub

    ''' <summary>Opens the page where a registration key is bought (frmRegistration's link).</summary>
    Public Sub doShowEZFPBuyWebpage()
        doLaunchHyperlink("https://www.mediashop.example")
    End Sub

#End Region

#Region "Licence routines"

    ''' <summary>Reads the hardware serial the registration is bound to (volume or disk serial).</summary>
    Public Sub BwojQvSdZpgRCijicGlFBCLZp()
        ZjcCiipGRQjlZFopvZBwgMgGF = "" & GetHardDriveSerialNumber()
    End Sub

    ''' <summary>
    ''' The other id a registration file may be bound to: the installation id that the update
    ''' check sends (ezfpuid), under which a paid licence is issued.
    ''' </summary>
    Public Function SyrIHmzayCuMOGGvLutVLQvkg() As String
        Return getUniqueEZFPid()
    End Function

    ''' <summary>
    ''' Id of this installation: made once and kept in the configuration ("ezfpuid").
    ''' </summary>
    Public Function getUniqueEZFPid() As String
        Dim uid As String = getConfigValueByParam("ezfpuid")
        If uid.Trim.Length = 0 Then
            uid = Guid.NewGuid.ToString("N")
            setConfigValueByParam("ezfpuid", uid, Nothing, False, True)
        End If
        Return uid
    End Function

    ''' <summary>
    ''' Writes the registration file, key and hash as Qr3i98733y743hkiEE3RDJee reads them back:
    ''' location 2 is the program's own name for it in the program folder, any other value the
    ''' file the registration was loaded from.
    ''' </summary>
    Public Sub KGRit98t454nnoLmHtcMxro(ByVal location As Integer)
        Try
            Dim f As String = IFdjhf97fenedEREffdiov97e
            If location = 2 Or f.Trim.Length = 0 Then f = LocalAppDataFolder & "\" & DwWRMgFiMsadaGGaFFfXyJ & aFFfXPtxMsaOAYhoyJCLRC
            File.WriteAllText(f, FHwWRMHxwkspGRWgAgPeJrdrb & PtOAYhoxilRvkGGaFFfXyJJuq & "=" & NjgCLRCGicjZogFiMGvppBQZl & vbCrLf)
            IFdjhf97fenedEREffdiov97e = f
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes today's date (m/d/yyyy) to ezfp.ini in the program folder, where the trial check
    ''' reads the date it measures the trial against.
    ''' </summary>
    Public Sub WFEzQzeAlPAcSrnkUKBDXyzzr()
        Try
            File.WriteAllText(LocalAppDataFolder & "\ezfp.ini", Date.Today.Month & "/" & Date.Today.Day & "/" & Date.Today.Year & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on frmMain.bgwSystemEventDate: when the newest entry of the system event log is later
    ''' than today, the clock has been set back, and the trial is measured against that date.
    ''' </summary>
    Public Sub doCheckSystemEventDate()
        Try
            If Not OyMqsav0v3TPUbvUb7T0r78NG OrElse ChvFltIBwmf4tPWU5mP5vl107 Then Exit Sub
            Dim latest As Date = Date.MinValue
            Using log As New EventLog("System")
                If log.Entries.Count > 0 Then latest = log.Entries(log.Entries.Count - 1).TimeGenerated
            End Using
            If latest.Date > Date.Today Then
                ' isloading and isslideshow: no nag and no status text from the worker thread.
                RWEORewpr9085FSSe45(latest.Date, False, False, True, True, True)
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Module
