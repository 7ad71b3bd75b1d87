Imports System.Windows.Forms
Imports MyMediaViewer
Imports MyMediaViewer.module2

'Registration and the trial, and the check for updates, against the stand-in of the vendor's
'services (stubs/EZFPWebServices). The licence server knows no key: registration always ends in the
'program's own refusal.
<Collection("Program")>
Public Class LicenceTests
    Implements IClassFixture(Of WebServicesStandIn)
    Private ReadOnly p As ProgramFixture
    Private ReadOnly web As WebServicesStandIn
    Public Sub New(p As ProgramFixture, web As WebServicesStandIn)
        Me.p = p
        Me.web = web
        web.PointProgramAtMe(p)
    End Sub

    Private ReadOnly Property M As frmMain
        Get
            Return ProgramFixture.Main
        End Get
    End Property

    'Answers the next message box of the program and returns what it said (once it has been answered): its
    'label, or the page it writes for a message in HTML
    Private Function answerMessage(result As DialogResult) As Func(Of String)
        Dim said As String = Nothing
        MediaInfoTests.Answer(Of frmEZFPMessageBox)(p, Sub(b)
                                                               'the page shown: the box puts a later message into the page it has loaded
                                                               Dim page As String = Path.Combine(p.Folder, "temp", "message.htm")
                                                               Dim shown As String = If(b.wbMessageText.Document IsNot Nothing, b.wbMessageText.DocumentText, If(File.Exists(page), File.ReadAllText(page), ""))
                                                               said = b.lblMessage.Text & " " & If(b.wbMessageText.Visible, shown, "")
                                                               b.DialogResult = result
                                                           End Sub)
        Return Function() said
    End Function

    'The version the program sends and compares, as the update check makes it
    Private Function programVersion() As String
        Return p.Run(Function()
                         Dim v As Version = MyMediaViewer.My.MyProject.Application.Info.Version
                         Return v.Major & "." & v.Minor & v.Build
                     End Function)
    End Function

    'Register ▸ the 25 characters of a key ▸ Validate: the licence server knows no key, the
    'program refuses and stays the unregistered trial; nothing is stored
    <Fact>
    Public Sub RegistrationOfAKeyIsRefused()
        Dim said As Func(Of String) = Nothing
        MediaInfoTests.Answer(Of frmRegistration)(p, Sub(r)
                                                             r.txtRegKey1.Text = "AB12C"
                                                             r.txtRegKey2.Text = "DE34F"
                                                             r.txtRegKey3.Text = "GH56J"
                                                             r.txtRegKey4.Text = "KL78M"
                                                             r.txtRegKey5.Text = "NP90Q"
                                                             said = answerMessage(DialogResult.OK)
                                                             r.cbValidateRegKey.PerformClick()
                                                             r.cbClose.PerformClick()
                                                         End Sub)
        p.Run(Sub() M.RegisterToolStripMenuItem.PerformClick())
        Assert.Contains("Unable to validate credentials", said())
        Assert.True(p.Run(Function() IsUnregistered))
        Assert.False(p.Run(Function() isLicenseRestricted))
        Assert.Equal(0, p.Run(Function() getRecordCountBySQL("registration", "")))
        Assert.Empty(Directory.GetFiles(p.Folder, "*.ezreg"))
    End Sub

    'The trial as implemented: a new library starts its 30 days on the first day; the start date
    'is kept encrypted in the configuration and the copy runs as the unregistered, unrestricted trial
    <Fact>
    Public Sub NewLibraryRunsTheTrialFromToday()
        Dim started As String = p.Run(Function() GPrMeHgWJgYbWwrwGsdHpAbeC(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, getConfigValueByParam(LOb68XZ3Inokbw1PazGVc65lL)))
        Assert.Equal(Date.Today.Month & "/" & Date.Today.Day & "/" & Date.Today.Year, started)
        Assert.Equal(30, p.Run(Function() Ge73AEW86f8eAcv7DAS97E4f))
        Assert.True(p.Run(Function() IsTrialVersion))
        Assert.False(p.Run(Function() isLicenseRestricted))
    End Sub

    'Help ▸ Check for updates: the update server has this version, so the program says it is up
    'to date; the request carries the trial copy's state (uid 1) and version, and the server's date
    'refreshes the trial check
    <Fact>
    Public Sub CheckForUpdatesFindsTheProgramUpToDate()
        web.WriteFile("ezfpversion.txt", programVersion())
        Dim log As String = Path.Combine(web.Folder, "ezfpcheckupdates.log")
        If File.Exists(log) Then File.Delete(log)
        Dim said As Func(Of String) = answerMessage(DialogResult.OK)
        p.Run(Sub() M.CheckForUpdatesToolStripMenuItem.PerformClick())
        Assert.Contains("EazyFlixPix is up-to-date!", said())
        Dim request As String = File.ReadAllText(log)
        Assert.Contains("uid=1&", request)
        Assert.Contains("&ezfpversion=" & programVersion().Replace(".", "") & "&", request)
        Assert.False(p.Run(Function() isLicenseRestricted))
    End Sub

    'A newer version on the server is offered; declining keeps the program running and marks no update
    <Fact>
    Public Sub NewerVersionIsOfferedAndCanBeDeclined()
        web.WriteFile("ezfpversion.txt", "99.9")
        Dim said As Func(Of String) = answerMessage(DialogResult.No)
        p.Run(Sub() M.CheckForUpdatesToolStripMenuItem.PerformClick())
        Assert.Contains("A new version of EazyFlixPix is available: v99.9", said())
        Assert.Equal("", p.Run(Function() getConfigValueByParam("newversion")))
        Assert.True(p.Run(Function() M.Visible))
    End Sub

    'An error from the update server is shown as the server words it
    <Fact>
    Public Sub UpdateServerErrorIsShown()
        File.Delete(Path.Combine(web.Folder, "ezfpversion.txt"))
        Dim said As Func(Of String) = answerMessage(DialogResult.OK)
        p.Run(Sub() M.CheckForUpdatesToolStripMenuItem.PerformClick())
        Assert.Contains("ERROR: no version information", said())
    End Sub
End Class
