Public Class SelfUpdateTests
    Implements IDisposable
    Private ReadOnly Launcher As New Launch
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "rhlauncher-self-update")

    <Fact>
    Public Sub ADifferentServedLauncherReplacesThisOneWhichIsStartedAndCloses()
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
        Dim old As Byte() = File.ReadAllBytes(Path.Combine(Launch.Game, "Gallalia-Launcher.exe"))
        Dim served As Byte() = File.ReadAllBytes(Path.Combine(Launch.Game, "Recorder.exe"))
        File.WriteAllBytes(Path.Combine(Folder, "Gallalia-Launcher.exe"), old)
        Launch.Serve("GameLauncher/Version/Launcher", "9.9.9.9")
        File.WriteAllBytes(Path.Combine(Launch.Www, "GameLauncher/Launcher/RohanLauncher_9.9.9.9.exe"), served)
        Dim errors As New List(Of Exception)
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(sender, e) errors.Add(e.Exception)
        AddHandler Application.ThreadException, onError
        Directory.SetCurrentDirectory(Folder)
        Dim form = Launcher.Open("2")
        Dim update = Application.OpenForms.OfType(Of Evo_Launcher_Update)().Single()
        Assert.True(Launch.WaitFor(Function() form.IsDisposed AndAlso update.IsDisposed, 60))
        RemoveHandler Application.ThreadException, onError
        Assert.Empty(errors)
        Assert.Equal(served, File.ReadAllBytes(Path.Combine(Folder, "Gallalia-Launcher.exe")))
        Assert.Equal(old, File.ReadAllBytes(Path.Combine(Folder, "Gallalia-Launcher.exe1")))
        Assert.True(Launch.WaitFor(Function() File.Exists(Path.Combine(Folder, "Gallalia-Launcher.exe.started"))))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Launcher.Dispose()
    End Sub
End Class
