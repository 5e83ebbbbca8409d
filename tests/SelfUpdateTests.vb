''' <summary>
''' Drives the launcher's self-update against a copy of the launcher laid in a temporary folder.
''' That folder becomes the current directory, so renames and restarts happen there rather than in
''' the runner's folder. LayFolder attaches a handler for Application.ThreadException and Dispose
''' removes it, so an exception raised in a UI handler is collected in Errors and fails the test. On
''' success the old executable is expected as Gallalia-Launcher.exe1; when the download or the
''' version read fails, it is expected back untouched with no .exe1 left.
''' </summary>
Public Class SelfUpdateTests
    Implements IDisposable
    Private ReadOnly Launcher As New Launch
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "rhlauncher-self-update")
    Private ReadOnly Errors As New List(Of Exception)

    ' Lays a launcher folder holding this launcher and makes it the current one; returns its bytes.
    Private Function LayFolder() As Byte()
        ' Starting from an empty folder keeps a .exe1 or .started file from an earlier run from
        ' satisfying the assertions.
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
        Dim old As Byte() = File.ReadAllBytes(Path.Combine(Launch.Game, "Gallalia-Launcher.exe"))
        File.WriteAllBytes(Path.Combine(Folder, "Gallalia-Launcher.exe"), old)
        AddHandler Application.ThreadException, AddressOf Collect
        Directory.SetCurrentDirectory(Folder)
        Return old
    End Function

    Private Sub Collect(sender As Object, e As Threading.ThreadExceptionEventArgs)
        Errors.Add(e.Exception)
    End Sub

    <Fact>
    Public Sub ADifferentServedLauncherReplacesThisOneWhichIsStartedAndCloses()
        Dim old As Byte() = LayFolder()
        Dim served As Byte() = File.ReadAllBytes(Path.Combine(Launch.Game, "Recorder.exe"))
        ' The trailing line feed must not reach the file name, because the served launcher sits at
        ' RohanLauncher_9.9.9.9.exe.
        Launch.Serve("GameLauncher/Version/Launcher", "9.9.9.9" & vbLf)
        File.WriteAllBytes(Path.Combine(Launch.Www, "GameLauncher/Launcher/RohanLauncher_9.9.9.9.exe"), served)
        Dim form = Launcher.Open("2")
        Dim update = Application.OpenForms.OfType(Of Evo_Launcher_Update)().Single()
        Assert.True(Launch.WaitFor(Function() form.IsDisposed AndAlso update.IsDisposed, 60))
        Assert.Empty(Errors)
        Assert.Equal(served, File.ReadAllBytes(Path.Combine(Folder, "Gallalia-Launcher.exe")))
        ' The running launcher is expected to be renamed with a 1 suffix before the served bytes
        ' take its name.
        Assert.Equal(old, File.ReadAllBytes(Path.Combine(Folder, "Gallalia-Launcher.exe1")))
        ' The served launcher is the Recorder copy, so its .started file shows it was started from
        ' the laid folder.
        Assert.True(Launch.WaitFor(Function() File.Exists(Path.Combine(Folder, "Gallalia-Launcher.exe.started"))))
    End Sub

    <Fact>
    Public Sub ALauncherThatCannotBeDownloadedIsReportedAndTheOldOneIsPutBack()
        Dim old As Byte() = LayFolder()
        Launch.Serve("GameLauncher/Version/Launcher", "9.9.9.8")
        Dim form = Launcher.Open("2")
        Assert.True(Launch.WaitFor(Function() form.IsDisposed AndAlso Application.OpenForms.Count = 0))
        Assert.StartsWith("Launcher update failed: ", Assert.Single(Launcher.Messages))
        Assert.Empty(Errors)
        Assert.Equal(old, File.ReadAllBytes(Path.Combine(Folder, "Gallalia-Launcher.exe")))
        Assert.False(File.Exists(Path.Combine(Folder, "Gallalia-Launcher.exe1")))
    End Sub

    <Fact>
    Public Sub AVersionThatCannotBeReadWhenTheUpdateWindowLoadsIsReportedAndNothingIsRenamed()
        Dim old As Byte() = LayFolder()
        Dim form = Launcher.Open("2")
        ' Deleting the version file after the main window has opened makes the read fail only
        ' inside the update window's own Load.
        File.Delete(Path.Combine(Launch.Www, "GameLauncher/Version/Launcher"))
        Dim update As New Evo_Launcher_Update
        update.Show()
        Assert.True(Launch.WaitFor(Function() form.IsDisposed AndAlso update.IsDisposed))
        Assert.StartsWith("Launcher update failed: ", Assert.Single(Launcher.Messages))
        Assert.Empty(Errors)
        Assert.Equal(old, File.ReadAllBytes(Path.Combine(Folder, "Gallalia-Launcher.exe")))
        Assert.False(File.Exists(Path.Combine(Folder, "Gallalia-Launcher.exe1")))
        ' Mono keeps a form closed inside its own Load in OpenForms; the next test must not find it there.
        GetType(FormCollection).GetMethod("Remove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Application.OpenForms, {update})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.ThreadException, AddressOf Collect
        Launcher.Dispose()
    End Sub
End Class
