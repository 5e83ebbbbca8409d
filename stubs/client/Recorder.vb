' Stand-in for the programs that the launcher starts from its folder: the game client
' Gallalia-Client.exe, the game's settings tool PBConfig.exe and, in a self-update, the
' served launcher. Copied under those names, it records each start as one line, its
' arguments, in "<its own file name>.started" beside itself, and does nothing else.
Module Recorder
    Sub Main(args As String())
        Dim self As String = Reflection.Assembly.GetEntryAssembly().Location
        IO.File.AppendAllText(self & ".started", String.Join(" ", args) & Environment.NewLine)
    End Sub
End Module
