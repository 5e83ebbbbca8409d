''' <summary>
''' Checks what the main window shows right after opening, based on the ini version, the served
''' client version "2" and the served server status. Launch serves "Aktif" and "2" before each test.
''' Single tests then delete or replace those files to reach the missing-ini, unreachable-server,
''' notice and maintenance cases.
''' </summary>
Public Class StartTests
    Implements IDisposable
    Private ReadOnly Launcher As New Launch

    <Fact>
    Public Sub WithoutIniItMakesOneAndOffersTheServersUpdate()
        Dim form = Launcher.Open()
        ' With no ini the launcher writes one at version 0, which against the server's 2 gives the
        ' mismatch that is shown and logged.
        Assert.Contains("version_launcher=0", Launch.Read("GallaliaUPDATE.ini"))
        Assert.True(form.UpdateButton.Visible)
        Assert.False(form.PlayNowButton.Visible)
        Assert.Equal("New Update Available: v2", form.CurrentProgressLabel.Text)
        Assert.Contains("Version Mismatch: Local=0 Server=2", Launch.Read("Launcher.log"))
    End Sub

    <Fact>
    Public Sub AtTheServersVersionItIsReadyToPlay()
        Dim form = Launcher.Open("2")
        Assert.True(form.PlayNowButton.Visible)
        Assert.False(form.UpdateButton.Visible)
        Assert.Equal("Ready to Play!", form.CurrentProgressLabel.Text)
        Assert.Equal(640, form.TotalProgressFill.Width)
        ' At the server's version no update window is opened.
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is Evo_Launcher_Update)
    End Sub

    <Fact>
    Public Sub WithTheServerUnreachableItFallsBackToVersionZeroAndAktif()
        File.Delete(Path.Combine(Launch.Www, "GallaliaLauncher/Client/last_client_version.txt"))
        File.Delete(Path.Combine(Launch.Www, "GallaliaLauncher/status/index.html"))
        ' With both files gone, the version falls back to 0 and the status to "Aktif". The error
        ' is logged but no message is shown, and Play Now stays available.
        Dim form = Launcher.Open()
        Assert.True(form.PlayNowButton.Visible)
        Assert.Equal("Aktif", form.F_R1.Text)
        Assert.Contains("Error loading server version", Launch.Read("Launcher.log"))
        Assert.Empty(Launcher.Messages)
    End Sub

    <Theory>
    <InlineData("Ati", "Close Beta Test")>
    <InlineData("1 hours", "maintenance in 1 hour")>
    <InlineData("2 hours", "maintenance in 2 hour")>
    <InlineData("Aktif", Nothing)>
    Public Sub EachServerStatusShowsItsNotice(status As String, notice As String)
        Launch.Serve("GallaliaLauncher/status/index.html", status)
        Launcher.Open("2")
        ' "Aktif" is the one status here that must produce no message box.
        If notice Is Nothing Then
            Assert.Empty(Launcher.Messages)
        Else
            Assert.Contains(notice, Assert.Single(Launcher.Messages))
        End If
    End Sub

    <Fact>
    Public Sub MaintenanceTakesPlayNowAway()
        Launch.Serve("GallaliaLauncher/status/index.html", "Mt")
        Dim form = Launcher.Open("2")
        Assert.False(form.PlayNowButton.Enabled)
        ' Maintenance both disables Play Now and moves it to 999, 999.
        Assert.Equal(New Point(999, 999), form.PlayNowButton.Location)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Launcher.Dispose()
    End Sub
End Class
