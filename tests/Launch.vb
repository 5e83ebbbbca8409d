' Runs the launcher's own forms in this process as the program joins them, against the
' stand-ins: the launcher's folder is this one (Application.StartupPath, where the runner
' lies), the update-server stand-in serves RHLAUNCHER_WWW. Message boxes are read and
' answered from a timer on the test's thread.
Public Class Launch
    Implements IDisposable

    Public Shared ReadOnly Game As String = Application.StartupPath
    Public Shared ReadOnly Www As String = Environment.GetEnvironmentVariable("RHLAUNCHER_WWW")
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Private WithEvents Answerer As New Timer With {.Interval = 50}

    Public Sub New()
        Directory.SetCurrentDirectory(Game)
        For Each name In {"GallaliaUPDATE.ini", "Launcher.log", "Gallalia-Client.exe", "Gallalia-Client.exe.started", "PBConfig.exe", "PBConfig.exe.started"}
            File.Delete(Path.Combine(Game, name))
        Next
        Serve("GallaliaLauncher/status/index.html", "Aktif")
        Serve("GallaliaLauncher/Client/last_client_version.txt", "2")
        Serve("gateway-pick.php", "127.0.0.1")
        Serve("GameLauncher/Version/Launcher", GetType(RohanOnline).Assembly.GetName().Version.ToString())
    End Sub

    Public Shared Sub Serve(name As String, text As String)
        Dim target As String = Path.Combine(Www, name)
        Directory.CreateDirectory(Path.GetDirectoryName(target))
        File.WriteAllText(target, text)
    End Sub

    Public Shared Function Read(name As String) As String
        Dim target As String = Path.Combine(Game, name)
        Return If(File.Exists(target), File.ReadAllText(target), "")
    End Function

    ' Opens the main window as the program does; any version given is written to GallaliaUPDATE.ini first.
    Public Function Open(Optional version As String = Nothing) As RohanOnline
        If version IsNot Nothing Then File.WriteAllText(Path.Combine(Game, "GallaliaUPDATE.ini"), "[GallaliaUPDATE]" & vbCrLf & "version_launcher=" & version & vbCrLf)
        Answerer.Start()
        Dim form As New RohanOnline
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Shared Function WaitFor(done As Func(Of Boolean), Optional seconds As Integer = 30) As Boolean
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until done() OrElse DateTime.Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return done()
    End Function

    Private Sub Answer() Handles Answerer.Tick
        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.DialogResult = DialogResult.None).ToList()
            Messages.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
            box.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form In Application.OpenForms.Cast(Of Form).ToList()
            form.Close()
        Next
        Application.DoEvents()
        Answerer.Stop()
    End Sub
End Class
