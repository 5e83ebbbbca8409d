Public Class RepairTests
    Implements IDisposable
    Private ReadOnly Launcher As New Launch

    <Fact>
    Public Sub RepairRestoresEveryGameDllFromTheServedFileFixedAndTheServersVersion()
        Dim names As New List(Of String)
        Using zip = Ionic.Zip.ZipFile.Read(Path.Combine(Launch.Www, "GallaliaLauncher/yume/started/FileFixed.zip"))
            ' Path.GetFileName flattens the entry names, so a zip with subfolders still maps onto
            ' files directly in the game folder.
            names.AddRange(zip.Where(Function(entry) Not entry.IsDirectory).Select(Function(entry) Path.GetFileName(entry.FileName)))
        End Using
        For Each name In names
            File.WriteAllText(Path.Combine(Launch.Game, name), "damaged")
        Next
        Dim form = Launcher.Open("0")
        form.Repair.PerformClick()
        Assert.True(Launch.WaitFor(Function() Launcher.Messages.Count > 0))
        Assert.Equal("Success :)", Assert.Single(Launcher.Messages))
        Assert.All(names, Sub(name) Assert.Equal("fixed " & name, Launch.Read(name).Trim()))
        ' The repair must leave no folder of this name behind in the game folder.
        Assert.False(Directory.Exists(Path.Combine(Launch.Game, "$$$$$$$$$$$$$$$$$")))
        Assert.True(form.Repair.Enabled)
        Assert.True(form.PlayNowButton.Enabled)
        form.Close()
        ' A new window opened without a version reads the ini the repair left, so Play Now showing
        ' means the repair wrote the server's version.
        Assert.True(Launcher.Open().PlayNowButton.Visible)
    End Sub

    <Fact>
    Public Sub SettingsStartsPBConfigOrSaysItIsMissing()
        Dim form = Launcher.Open("2")
        form.Config.PerformClick()
        Assert.Equal("EROR: Patch Gallalia-Client Not Available", Assert.Single(Launcher.Messages))
        Assert.Contains("[ERROR] Gallalia-Client Is File Not Found", Launch.Read("Launcher.log"))
        File.Copy(Path.Combine(Launch.Game, "Recorder.exe"), Path.Combine(Launch.Game, "PBConfig.exe"))
        form.Config.PerformClick()
        Assert.True(Launch.WaitFor(Function() File.Exists(Path.Combine(Launch.Game, "PBConfig.exe.started"))))
        ' The second click adds no message, so the list still holds only the first error.
        Assert.Single(Launcher.Messages)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Launcher.Dispose()
    End Sub
End Class
