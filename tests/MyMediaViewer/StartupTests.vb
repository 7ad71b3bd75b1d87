Imports MyMediaViewer
Imports MyMediaViewer.module2

<Collection("Program")>
Public Class StartupTests
    Private ReadOnly p As ProgramFixture
    Public Sub New(p As ProgramFixture)
        Me.p = p
    End Sub

    <Fact>
    Public Sub StartShowsTheMainWindowOnANewLibrary()
        Assert.True(p.Run(Function() ProgramFixture.Main.Visible))
        Assert.True(File.Exists(Path.Combine(p.Folder, "mmvdb.sdf")))
        Assert.Equal(0, p.Run(Function() getRecordCountBySQL("movies", "")))
        Assert.True(File.Exists(Path.Combine(p.Folder, "temp", "videolibrary.htm")))
    End Sub
End Class
