''' <summary>
''' Checks the Update button. It fetches each patch from the local version up to the served one,
''' extracts it into the game folder and raises version_launcher one step at a time, then reports
''' through one message box. The other cases cover a version that is already current, an unreadable
''' server version and a patch that is not a zip. In each of these the ini keeps its old version.
''' </summary>
Public Class UpdateTests
    Implements IDisposable
    Private ReadOnly Launcher As New Launch

    <Fact>
    Public Sub UpdateDownloadsExtractsAndVersionsEachPatchInTurn()
        ' Clearing the patch folder ensures the files read back come from this run's extraction.
        If Directory.Exists(Path.Combine(Launch.Game, "patch")) Then Directory.Delete(Path.Combine(Launch.Game, "patch"), True)
        Dim form = Launcher.Open("0")
        form.UpdateButton.PerformClick()
        ' The test polls because the completion message can arrive after the click returns.
        Assert.True(Launch.WaitFor(Function() Launcher.Messages.Count > 0))
        Assert.Equal("Update complete! Please enjoy the game.", Assert.Single(Launcher.Messages))
        Assert.Equal("patch 1", Launch.Read("patch/Update_1.txt").Trim())
        Assert.Equal("patch 2", Launch.Read("patch/Update_2.txt").Trim())
        Assert.Contains("version_launcher=2", Launch.Read("GallaliaUPDATE.ini"))
        ' The _DownloadPatchFiles folder is expected to be gone after success, as it is after a
        ' broken patch.
        Assert.False(Directory.Exists(Path.Combine(Launch.Game, "_DownloadPatchFiles")))
        Assert.True(form.PlayNowButton.Visible)
        Assert.False(form.UpdateButton.Visible)
        Assert.Equal("Ready to Play!", form.CurrentProgressLabel.Text)
        ' The size label must read as two decimal numbers in the form "x MB's / y MB's".
        Assert.Matches("^[0-9.]+ MB's / [0-9.]+ MB's$", form.TotalLabel.Text)
    End Sub

    <Theory>
    <InlineData("0", "Sudah versi terbaru!")>
    <InlineData(Nothing, "Gagal memeriksa update: ")>
    Public Sub UpdateWithNothingToFetchSaysWhy(serverVersion As String, message As String)
        Dim form = Launcher.Open("0")
        ' The server version changes only after the window has opened, so the window still sees
        ' the setup's "2" and only the update click meets the new value.
        If serverVersion Is Nothing Then
            File.Delete(Path.Combine(Launch.Www, "GallaliaLauncher/Client/last_client_version.txt"))
        Else
            Launch.Serve("GallaliaLauncher/Client/last_client_version.txt", serverVersion)
        End If
        form.UpdateButton.PerformClick()
        Assert.True(Launch.WaitFor(Function() Launcher.Messages.Count > 0))
        Assert.StartsWith(message, Assert.Single(Launcher.Messages))
        ' Play Now reappears only when the server version could be read; after a failed read it
        ' stays hidden.
        Assert.Equal(serverVersion IsNot Nothing, form.PlayNowButton.Visible)
        Assert.Contains("version_launcher=0", Launch.Read("GallaliaUPDATE.ini"))
    End Sub

    <Fact>
    Public Sub ABrokenPatchShowsTheErrorAndKeepsTheVersion()
        Launch.Serve("GallaliaLauncher/Client/last_client_version.txt", "3")
        ' Text served under a zip name makes extraction raise Ionic.Zip.ZipException, whose type
        ' name the message is expected to carry.
        Launch.Serve("GallaliaLauncher/Update/Update_3.zip", "not a zip")
        Dim form = Launcher.Open("2")
        form.UpdateButton.PerformClick()
        Assert.True(Launch.WaitFor(Function() Launcher.Messages.Count > 0))
        Assert.Contains("Ionic.Zip.ZipException", Assert.Single(Launcher.Messages))
        Assert.Contains("version_launcher=2", Launch.Read("GallaliaUPDATE.ini"))
        Assert.False(Directory.Exists(Path.Combine(Launch.Game, "_DownloadPatchFiles")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Launcher.Dispose()
    End Sub
End Class
