Imports Ionic.Zip
Imports System.IO.File
Imports System.IO
Imports System.Net
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Game launcher form that compares a remotely published client version number with a counter kept
''' in GallaliaUPDATE.ini beside the executable, then either offers Play or applies numbered update
''' archives one at a time. The load handler fetches the version and status texts into labels,
''' CheckForUpdates picks which button to show, and the update button starts Timer5, whose tick
''' begins an async download that DownloadCompleted and unzip extract over the startup folder before
''' bumping the ini counter by one and restarting Timer5 until the server number is reached. Repair
''' deletes a fixed list of game DLLs, downloads a replacement archive, extracts it and moves the
''' DLLs back out of FileFixed, then Done writes the server number into the ini. Most steps log
''' through teste to Launcher.log, and Play fetches a gateway address, passes it to the client
''' executable and exits.
''' </summary>
Public Class RohanOnline

    ''' <summary>
    ''' Shared so it lives as long as the process; Load creates it under a fixed name and holds it
    ''' to stop a second launcher instance from running.
    ''' </summary>
    Private Shared objMutex As System.Threading.Mutex
    Public loadingVerif As Boolean
    ''' <summary>
    ''' ANSI Win32 INI writer used by EscreverArquivo; Windows creates the INI file if it does not
    ''' exist yet.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Clears only the given flag bits and leaves the rest: ReadOnly Or Hidden with ReadOnly
    ''' removed gives Hidden.
    ''' </summary>
    Public Shared Function RemoveAttribute(attributes As FileAttributes, attributesToRemove As FileAttributes) As FileAttributes
        Return attributes And Not attributesToRemove
    End Function
    ''' <summary>
    ''' Relative folder that ExtractUpdateZip deletes with all its contents after a successful
    ''' extraction.
    ''' </summary>
    Private UpdateStorageFolder As String = "Storage"
    ''' <summary>
    ''' Created by Repair_Click before the download and deleted by ExtractRepairZip on both success
    ''' and failure; RepairZipPath sits inside it, so deleting it also removes the downloaded
    ''' archive.
    ''' </summary>
    Private RepairFolder As String = "$$$$$$$$$$$$$$$$$"
    Private WithEvents WC As New WebClient
    Private WithEvents WC2 As New WebClient
    Private WithEvents WC3 As New WebClient
    Private WithEvents WC4 As New WebClient
    Private WithEvents WC5 As New WebClient
    Private WithEvents VersionClient As New WebClient
    Private WithEvents PatchClient As New WebClient
    Private WithEvents RepairClient As New WebClient
    ''' <summary>
    ''' Relative path, so it resolves against the current directory rather than
    ''' Application.StartupPath.
    ''' </summary>
    Private UpdateZipPath As String = "Storage\Update_.zip"
    ''' <summary>
    ''' Its plain-text response lands in F_R1 through Trial_Call, and Trial branches on that exact
    ''' text.
    ''' </summary>
    Private PTH_Server5 As String = "https://updates.example/GallaliaLauncher/status/"
    ''' <summary>
    ''' Expected to return a bare integer; LoadClientVersion, LoadServerVersion and Timer5_Tick all
    ''' read this same address.
    ''' </summary>
    Private ClientVersionUrl As String = "https://updates.example/GallaliaLauncher/Client/last_client_version.txt"

    Private RepairZipUrl As String = "https://updates.example/GallaliaLauncher/yume/started/FileFixed.zip"
    ''' <summary>
    ''' Lives inside RepairFolder, which ExtractRepairZip deletes after reading the archive.
    ''' </summary>
    Private RepairZipPath As String = "$$$$$$$$$$$$$$$$$/FileFixed.zip"
    ''' <summary>
    ''' These DLL name fields feed both DeleteGameFiles and RestoreOriginalFiles; the two methods
    ''' then repeat the remaining names as inline literals, so a name added to one list must be
    ''' added to the other.
    ''' </summary>
    Private lua5_1_dll As String = "lua5.1.dll"
    ''' <summary>
    ''' Auto-charset INI reader behind LerArquivo; it copies lpDefault into the buffer when the key
    ''' or file is missing.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32.dll" Alias "GetPrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal size As Integer, ByVal lpFileName As String) As Boolean
    Private bdcap32_dll As String = "bdcap32.dll"
    Private BugTrap_dll As String = "BugTrap.dll"
    Private CrashTrace_dll As String = "CrashTrace.dll"
    Private Crypto_dll As String = "Crypto.dll"
    Private D3DX9_38_dll As String = "D3DX9_38.dll"
    Private dbghelp_dll As String = "dbghelp.dll"
    Private fmodex_dll As String = "fmodex.dll"
    Private i3BaseDx_dll As String = "i3BaseDx.dll"
    Private i3BaseDx_Cli_dll As String = "i3BaseDx_Cli.dll"
    Private i3BaseDx_orig_dll As String = "i3BaseDx_orig.dll"
    Private i3FrameworkDx_dll As String = "i3FrameworkDx.dll"
    Private i3FrameworkDx_orig_dll As String = "i3FrameworkDx_orig.dll"
    Private NxCooking_2_8_1_dll As String = "NxCooking.2.8.1.dll"
    Private PhysXCore_2_8_1_dll As String = "PhysXCore.2.8.1.dll"
    Private PhysXLoader_2_8_1_dll As String = "PhysXLoader.2.8.1.dll"
    Private zlib_dll As String = "zlib.dll"
    Private zlib1_dll As String = "zlib1.dll"

    ''' <summary>
    ''' Shared text slots for the UI; CheckForUpdates shows update only when it is non-empty, and
    ''' DownloadCompleted shows excract_file while extracting.
    ''' </summary>
    Public Class LauncherConfig

        Public Shared actual_version, change_lang, downl_file, download_complete, excract_file, file, game_is_ok, leave, password, status, total, upd_lc_error, update, update_launch, verif_files As String

    End Class


    ''' <summary>
    ''' Drag state shared by both sets of mouse handlers: the flag says a press is active, and
    ''' mousex/mousey hold the cursor's offset from the window's top-left corner.
    ''' </summary>
    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer
    ''' <summary>
    ''' Captures the grab offset so moving keeps the same point under the cursor: cursor X 500 with
    ''' Left 300 stores 200, and a later cursor X 520 sets Left to 320.
    ''' </summary>
    Private Sub PictureBox3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        drag = True
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    Private Sub PictureBox3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub PictureBox3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        drag = False
    End Sub
    ''' <summary>
    ''' Same drag logic bound to the label, background picture and header panel, so pressing on any
    ''' of them moves the form.
    ''' </summary>
    Private Sub Label5_MouseDown(sender As Object, e As MouseEventArgs) Handles Label5.MouseDown, BackgroundPicture.MouseDown, HeaderPanel.MouseDown
        drag = True
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub Label5_MouseMove(sender As Object, e As MouseEventArgs) Handles Label5.MouseMove, BackgroundPicture.MouseMove, HeaderPanel.MouseMove
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    ''' <summary>
    ''' Releasing the button on any bound surface ends the drag, after which MouseMove does nothing.
    ''' </summary>
    Private Sub Label5_MouseUp(sender As Object, e As MouseEventArgs) Handles Label5.MouseUp, BackgroundPicture.MouseUp, HeaderPanel.MouseUp
        drag = False
    End Sub
    Private Icons1 As Icon = My.Resources.sw
    ''' <summary>
    ''' Order matters here: the ini is created before it is read, so the version label shows at
    ''' least "0", then the launcher version check runs and Trial fetches the status text again.
    ''' </summary>
    Sub Startup()
        teste("Start = Waiting Rohan Launcher")


        ' Stops the embedded browser from showing its right-click menu.
        ServerEvent.IsWebBrowserContextMenuEnabled = False
        Dim currentVersionPath As String = Path.Combine(Application.StartupPath, "GallaliaUPDATE.ini")

        If Not System.IO.File.Exists(currentVersionPath) Then
            ' A fresh install starts at version 0, so Timer5 later begins the update chain with
            ' Update_1.zip.
            EscreverArquivo(currentVersionPath, "GallaliaUPDATE", "version_launcher", "0")
        End If
        Dim verLauncher As String = LerArquivo(currentVersionPath, "GallaliaUPDATE", "version_launcher", "0")
        F_R2.Text = verLauncher

        Me.Icon = Icons1
        CheckLauncherVersion()
        Trial()

        ' The file was just created above, so this closing branch is reached only if that write
        ' did not produce the file.
        If System.IO.File.Exists(currentVersionPath) Then
        Else
            MsgBox("File GallaliaUPDATE.ini is not file", vbCritical)
            ' ToArray takes a snapshot because closing a form removes it from OpenForms while the
            ' loop runs.
            For Each f In My.Application.OpenForms.Cast(Of Form).ToArray()
                f.Close()
            Next
        End If

    End Sub

    ''' <summary>
    ''' Looks for Gallalia-Client processes and falls back to the name Rohan only when none exist,
    ''' then kills those with no main window handle or an empty title.
    ''' </summary>
    Sub CleanStuck()
        Try
            ' Auto-cleanup stuck processes that might prevent launching
            Dim processes = System.Diagnostics.Process.GetProcessesByName("Gallalia-Client")
            If processes.Length = 0 Then
                processes = System.Diagnostics.Process.GetProcessesByName("Rohan")
            End If

            For Each proc In processes
                ' Each process gets its own Try so one that already exited or refuses access does
                ' not stop the rest.
                Try
                    ' Check if window handle is zero or title is empty, implies stuck/hidden
                    If proc.MainWindowHandle = IntPtr.Zero OrElse String.IsNullOrEmpty(proc.MainWindowTitle) Then
                        proc.Kill()
                        teste("Auto-killed stuck process (No Window/Title): " & proc.ProcessName & " (PID: " & proc.Id & ")")
                    End If
                Catch
                End Try
            Next
        Catch ex As Exception
            teste("Error auto-cleaning: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Kills every running notepad and EVO_X_Protects process; a single Try wraps both loops, so
    ''' the first failing Kill skips the remaining ones silently.
    ''' </summary>
    Sub notepad()
        Try
            For Each p As Process In Process.GetProcessesByName("notepad")
                p.Kill()
            Next
            For Each p As Process In Process.GetProcessesByName("EVO_X_Protects")
                p.Kill()
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns a 20-byte HMAC-SHA1 of the file's contents, keyed with the UTF-16 bytes of the fixed
    ''' key text below.
    ''' </summary>
    Function GeraChecksum(ByVal filePath As String) As Byte()
        Dim arquivo As Stream = New FileStream(filePath, FileMode.Open, FileAccess.Read)

        'Monta a chave simétrica
        Dim key As Byte() = New UnicodeEncoding().GetBytes("ChecksumKey")

        'Cria o objeto HMACSHA1  para computar o hash do arquivo
        Dim hmac As New HMACSHA1(key, True)
        Dim hashValue As Byte() = hmac.ComputeHash(arquivo)
        arquivo.Close()
        Return hashValue
    End Function

    ''' <summary>
    ''' Load hides both buttons, fetches the version and status texts, then lets CheckForUpdates
    ''' decide which button to show before clean-up, Startup and the single-instance check run.
    ''' </summary>
    Private Sub RohanOnline_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        teste("=== RohanOnline_Load START ===")
        PlayNowButton.Visible = False
        UpdateButton.Visible = False
        CurrentProgressLabel.Text = "Checking for updates..."


        LoadClientVersion()
        LoadServerVersion()

        ' Fills F_R1 with the status text; Startup calls Trial, which fetches it again.
        Trial_Call()

        teste("LoadClientVersion result (F_R4.Text): " & F_R4.Text)
        teste("LoadServerVersion result (F_R3.Text): " & F_R3.Text)

        ' Timer20_Tick reruns CheckForUpdates every 100 ms while the timer runs, and
        ' CheckForUpdates stops it once both version labels hold text.
        Timer20.Interval = 100

        Dim currentVersionPath As String = Path.Combine(Application.StartupPath, "GallaliaUPDATE.ini")
        If Not System.IO.File.Exists(currentVersionPath) Then
            teste("Creating default GallaliaUPDATE.ini")
            EscreverArquivo(currentVersionPath, "GallaliaUPDATE", "version_launcher", "0")
        End If
        ' Runs after the ini is guaranteed to exist so LerArquivo reads a real value instead of
        ' the default.
        CheckForUpdates()

        ' File.Delete does not throw for a missing file; both names resolve against the current
        ' directory.
        System.IO.File.Delete("RH-Launcher.bat")
        System.IO.File.Delete("RH-Launcher.exe1")

        ' Run twice so a process that still had no window on the first pass gets a second check.
        CleanStuck()
        CleanStuck()
        Startup()


        ' WaitOne with a zero timeout returns at once; False means another launcher already owns
        ' the named mutex, and End stops this process immediately.
        If objMutex Is Nothing Then
            objMutex = New System.Threading.Mutex(False, "RohanLauncherUniqueMutex")
            If objMutex.WaitOne(0, False) = False Then
                objMutex.Close()
                MsgBox("Program is already running!", MsgBoxStyle.Exclamation)
                End
            End If
        End If

        Try
        Catch ex As Exception
            teste("Error loading background: " & ex.Message)
        End Try

        teste("=== RohanOnline_Load END ===")

    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Dim r As MsgBoxResult
        ' Exits only when the user confirms with OK; Cancel leaves the launcher open.
        r = MsgBox("Exit Launcher?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question)
        If r = MsgBoxResult.Ok Then
            Application.Exit()
        End If
    End Sub

    Private Sub MinimizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeButton.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' The click only starts Timer5; its tick does the version check and download, so this handler
    ''' returns at once.
    ''' </summary>
    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        Timer5.Start()
    End Sub

    ''' <summary>
    ''' Reads one key into a 500-character buffer, so longer values come back truncated; a missing
    ''' key or file yields valorPadrao.
    ''' </summary>
    Private Function LerArquivo(ByVal arquivo As String, ByVal secao As String, ByVal chave As String, ByVal valorPadrao As String) As String
        Dim retorno As New StringBuilder(500)
        GetPrivateProfileString(secao, chave, valorPadrao, retorno, 500, arquivo)
        Return retorno.ToString
    End Function
    ''' <summary>
    ''' Thin wrapper so callers pass the file path first, matching LerArquivo's argument order.
    ''' </summary>
    Private Sub EscreverArquivo(ByVal arquivo As String, ByVal secao As String, ByVal chave As String, ByVal valor As String)
        WritePrivateProfileString(secao, chave, valor, arquivo)
    End Sub
    ''' <summary>
    ''' Rebuilds the archive name as ini value + 1, the same formula Timer5_Tick used, so the ini
    ''' must not change between download and completion: ini 3 means Update_4.zip. Int32.Parse
    ''' throws here if the stored value is not numeric.
    ''' </summary>
    Private Sub DownloadCompleted(sender As Object, e As ComponentModel.AsyncCompletedEventArgs) Handles PatchClient.DownloadFileCompleted
        Dim presentLauncherVersion As Integer = Int32.Parse(LerArquivo(Application.StartupPath & "\GallaliaUPDATE.ini", "GallaliaUPDATE", "version_launcher", "0"))
        Dim newLauncherVersion As Integer = presentLauncherVersion + 1

        CurrentFileLabel.Text = LauncherConfig.excract_file
        ActiveProgressFill.Width = 0
        unzip(Application.StartupPath, Application.StartupPath & "\_DownloadPatchFiles\Update_" & newLauncherVersion & ".zip")
        ' Runs even when extraction failed, because unzip catches its own exceptions; the whole
        ' download folder is removed.
        IO.Directory.Delete(Application.StartupPath & "\_DownloadPatchFiles", True)
        ActiveProgressFill.Width = 560
    End Sub
    ''' <summary>
    ''' Counts file entries first so the total bar has a denominator, extracts each entry, then
    ''' raises the ini counter by exactly one and compares it with F_R3. With ini 3 and server 5:
    ''' after Update_4 the counter is 4, Timer5 restarts and fetches Update_5, and at 5 Play is
    ''' shown.
    ''' </summary>
    Public Sub unzip(ByVal TargetDir As String, ByVal ZipToUnpack As String)
        Try
            Dim presentLauncherVersion As Integer
            Dim newLauncherVersion As Integer
            Using zip As ZipFile = ZipFile.Read(ZipToUnpack)
                ' Per-entry byte progress drives the active bar through
                ' unzip_ExtractProgressChanged.
                AddHandler zip.ExtractProgress, AddressOf unzip_ExtractProgressChanged
                Dim soma As Integer = 0
                Dim totalhua As Integer = 0
                For Each entry As ZipEntry In zip
                    ' Directory entries are left out so the count matches the labelled file steps.
                    If Not entry.IsDirectory Then totalhua += 1
                Next
                CurrentFileLabel.Visible = True
                For Each entry As ZipEntry In zip
                    Dim extractedName As String = entry.FileName
                    ' Only the display name is flattened: "data/ui/a.png" is shown as "a.png",
                    ' while Extract still keeps the archive's folder layout.
                    If extractedName.Contains("/") Then
                        Dim lastSlash As Integer = extractedName.LastIndexOf("/")
                        extractedName = extractedName.Substring(lastSlash + 1)
                    End If


                    If Not entry.IsDirectory Then
                        CurrentFileLabel.Text = "Extracting: " + extractedName
                        ' Extraction runs on the UI thread, so the form is repainted by hand to
                        ' show the new label and bar.
                        Me.Update()
                        Me.Refresh()
                        soma += 1
                        Bar2SetProgress(soma, totalhua)
                    End If
                    ' Directory entries are extracted too, which creates their folders; existing
                    ' game files are overwritten without a prompt.
                    entry.Extract(TargetDir, ExtractExistingFileAction.OverwriteSilently)
                Next
                presentLauncherVersion = Int32.Parse(LerArquivo(Application.StartupPath & "\GallaliaUPDATE.ini", "GallaliaUPDATE", "version_launcher", "0"))
                newLauncherVersion = presentLauncherVersion + 1
                EscreverArquivo(Path.Combine(Application.StartupPath, "GallaliaUPDATE.ini"), "GallaliaUPDATE", "version_launcher", newLauncherVersion.ToString())
                F_R2.Text = newLauncherVersion.ToString()

                Dim serverVer As Integer = 0
                ' TryParse tolerates surrounding whitespace such as a trailing newline, but leaves
                ' 0 on failure, so a non-numeric server text counts as already reached.
                Integer.TryParse(F_R3.Text, serverVer)
                If newLauncherVersion >= serverVer Then
                    PlayNowButton.Visible = True
                    PlayNowButton.Enabled = True
                    UpdateButton.Visible = False
                    CurrentFileLabel.Visible = False
                    CurrentProgressLabel.Text = "Ready to Play!"
                    Timer5.Stop()
                    MsgBox("Update complete! Please enjoy the game.", MsgBoxStyle.Information)
                Else
                    PlayNowButton.Visible = False
                    PlayNowButton.Enabled = False
                    Timer5.Start()
                End If
            End Using
        Catch ex As Exception
            ' An exception before the ini write leaves the counter unchanged, so the same archive
            ' number is requested next time.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Scales bytes to the 640-pixel bar: 250 of 1000 gives width 160; the Long multiplication
    ''' avoids overflow for large files, and a zero maximum leaves the bar as is.
    ''' </summary>
    Public Sub Bar1SetProgress(received As Long, maximum As Long, progress As Boolean)
        If maximum > 0 Then
            ActiveProgressFill.Width = CInt((received * 640) / maximum)
        End If
    End Sub
    ''' <summary>
    ''' Same 640-pixel scaling for file counts: 3 of 4 files gives 480; the zero check avoids
    ''' dividing by zero for an empty archive.
    ''' </summary>
    Public Sub Bar2SetProgress(received As ULong, maximum As ULong)
        If maximum > 0 Then
            TotalProgressFill.Width = Convert.ToInt32(received * 640 / maximum)
        End If
    End Sub
    ''' <summary>
    ''' Exceptions are swallowed so a failed repaint never interrupts the extraction that raised the
    ''' event.
    ''' </summary>
    Private Sub unzip_ExtractProgressChanged(ByVal sender As System.Object, ByVal e As Ionic.Zip.ExtractProgressEventArgs)
        Try
            If e.TotalBytesToTransfer > 0 Then
                Bar1SetProgress(e.BytesTransferred, e.TotalBytesToTransfer, False)
            End If
            ActiveProgressFill.Refresh()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Re-enables Repair and Play and writes the trimmed server version from F_R3 straight into the
    ''' ini, so after a repair the counter jumps to the latest number instead of stepping through
    ''' archives.
    ''' </summary>
    Public Sub Done()
        Dim str As String

        Repair.Enabled = True
        PlayNowButton.Enabled = True
        str = File.ReadAllText("GallaliaUPDATE.ini")
        MsgBox("Success :)", vbInformation)
        EscreverArquivo(Application.StartupPath & "\GallaliaUPDATE.ini", "GallaliaUPDATE", "version_launcher", F_R3.Text.Trim())
        CheckLauncherVersion()
    End Sub
    ''' <summary>
    ''' Downloads the status text into F_R1; on any failure it stores "Aktif", which Trial treats as
    ''' normal operation.
    ''' </summary>
    Sub Trial_Call()
        Try
            Dim request As WebRequest = WebRequest.Create(PTH_Server5)
            Dim response As WebClient = New WebClient
            F_R1.Text = response.DownloadString(PTH_Server5)
        Catch ex As Exception
            F_R1.Text = "Aktif"
            teste("Error loading server status: " & ex.Message)
        End Try
    End Sub
    Sub CheckLauncherVersion()
        Try
            If New WebClient().DownloadString("https://launcher-host.example/GameLauncher/Version/Launcher").Trim() <> Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() Then
                Evo_Launcher_Update.Show()
            End If
        Catch ex As Exception
            teste("Error loading launcher version: " & ex.Message)
        End Try
    End Sub
    Sub FILE3_Call()
    End Sub

    ''' <summary>
    ''' Stores the raw downloaded text without trimming; on failure it stores "0", so
    ''' CheckForUpdates sees a non-empty label either way.
    ''' </summary>
    Sub LoadClientVersion()
        Try
            F_R4.Text = New WebClient().DownloadString(ClientVersionUrl)
        Catch ex As Exception
            F_R4.Text = "0"
            teste("Error loading local version: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same address as LoadClientVersion; consumers trim or TryParse this text, and "0" is stored
    ''' on failure.
    ''' </summary>
    Sub LoadServerVersion()
        Try
            F_R3.Text = New WebClient().DownloadString(ClientVersionUrl)
        Catch ex As Exception
            F_R3.Text = "0"
            teste("Error loading server version: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Matches the status text exactly and case-sensitively; "Aktif", "Exp" and any unknown text do
    ''' nothing.
    ''' </summary>
    Sub Trial()

        Trial_Call()
        If F_R1.Text = "Aktif" Then
        ElseIf F_R1.Text = "Exp" Then
        ElseIf F_R1.Text = "Ati" Then
            MsgBox("Close Beta Test [CBT] is currently in feature development, try using the char test to log in",
                   MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)


        ElseIf F_R1.Text = "Mt" Then
            ' Maintenance mode disables Play, moves it far off the visible area and puts Button3
            ' where the user sees it.
            PlayNowButton.Enabled = False
            Button3.Location = New Point(518, 468)
            PlayNowButton.Location = New Point(999, 999)
        ElseIf F_R1.Text = "1 hours" Then
            MsgBox("[Notice] There will be maintenance in 1 hour. Make sure you leave the game before it falls into the predetermined schedule",
                   MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        ElseIf F_R1.Text = "2 hours" Then
            MsgBox("[Notice] There will be maintenance in 2 hour. Make sure you leave the game before it falls into the predetermined schedule",
                   MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        End If

    End Sub

    ''' <summary>
    ''' Extracts the relative Storage archive; on success it deletes the Storage folder and calls
    ''' Done, while on failure it shows the exception and returns, leaving the folder in place.
    ''' </summary>
    Public Sub ExtractUpdateZip()
        Dim sourcePath As String = UpdateZipPath
        Dim destPath As String = ""
        Try
            Using zip As ZipFile = ZipFile.Read(sourcePath)
                CurrentFileLabel.Visible = True
                For Each item In zip
                    item.Extract(destPath, ExtractExistingFileAction.OverwriteSilently)
                Next

            End Using
        Catch e As Exception
            MessageBox.Show(e.ToString)
            Return
        End Try
        My.Computer.FileSystem.DeleteDirectory(UpdateStorageFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
        Done()
    End Sub

    ''' <summary>
    ''' Recursive copy that rebuilds each path by cutting the source prefix off the full name; if
    ''' listing files is denied, this level is skipped entirely, and File.Copy throws when a target
    ''' file already exists.
    ''' </summary>
    Private Sub CopyDirectory(ByVal sOriginal As String, ByVal sDestination As String)
        Dim oDirectoryInfo As New DirectoryInfo(sOriginal)
        Dim oSubFolders As DirectoryInfo
        Dim oFiles As FileInfo()
        Dim oFile As FileInfo
        IO.Directory.CreateDirectory(sDestination)
        Try
            oFiles = oDirectoryInfo.GetFiles
        Catch oUnauthorizedaccessexception As UnauthorizedAccessException
            Exit Sub
        End Try
        For Each oFile In oFiles
            File.Copy(oFile.FullName, sDestination & "\" & oFile.FullName.Substring(sOriginal.Length))
        Next
        Try
            ' Errors in any subfolder are swallowed, ending the copy of the remaining subfolders
            ' at this level.
            For Each oSubFolders In oDirectoryInfo.GetDirectories
                CopyDirectory(oSubFolders.FullName, sDestination & "\" &
                oSubFolders.FullName.Substring(sOriginal.Length))
            Next
        Catch e As Exception
        End Try
    End Sub

    Public Sub CopyToStorage()
        Dim sourcePath As String = ""
        Dim destinationPath As String = "Storage\astaga_.zip\s"
        CopyDirectory(sourcePath, destinationPath)
    End Sub

    ''' <summary>
    ''' Runs when the repair download completes; the Using block closes the archive before
    ''' RepairFolder is deleted, which would otherwise fail on the open file.
    ''' </summary>
    Public Sub ExtractRepairZip() Handles RepairClient.DownloadFileCompleted

        Dim sourcePath As String = RepairZipPath
        Dim destPath As String = ""
        Try
            Using zip As ZipFile = ZipFile.Read(sourcePath)

                CurrentFileLabel.Visible = True
                For Each item In zip
                    item.Extract(destPath, ExtractExistingFileAction.OverwriteSilently)
                Next

            End Using
        Catch e As Exception
            MessageBox.Show(e.ToString)
            ' The folder is removed on failure too, so the next repair starts from a fresh
            ' directory.
            My.Computer.FileSystem.DeleteDirectory(RepairFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
            Return
        End Try

        My.Computer.FileSystem.DeleteDirectory(RepairFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
        ' Moves the extracted DLLs into place and then calls Done.
        RestoreOriginalFiles()
    End Sub

    ''' <summary>
    ''' Stops itself first so each start runs one check; the Remove-then-Add pair keeps exactly one
    ''' ProgChanged subscription however often the timer restarts.
    ''' </summary>
    Private Sub Timer5_Tick(sender As Object, e As EventArgs) Handles Timer5.Tick
        Timer5.Stop()
        RemoveHandler PatchClient.DownloadProgressChanged, AddressOf ProgChanged
        AddHandler PatchClient.DownloadProgressChanged, AddressOf ProgChanged

        CurrentFileLabel.Visible = True


        Try
            Dim number2 As String

            ' A synchronous download, so the UI waits until the version text arrives.
            number2 = VersionClient.DownloadString(ClientVersionUrl)


            ' Integer.Parse accepts surrounding whitespace but throws on empty or non-numeric
            ' text, which lands in the Catch below.
            Dim serRev As Integer = Integer.Parse(number2)
            Dim verLauncher As Integer = Int32.Parse(LerArquivo(Application.StartupPath & "\GallaliaUPDATE.ini", "GallaliaUPDATE", "version_launcher", "0"))


            ' Only the next archive, ini + 1, is requested even when several versions behind;
            ' unzip restarts Timer5 for each later one. Server 5 with ini 3 fetches Update_4.zip
            ' first.
            If serRev > verLauncher Then
                Dim newLauncherVersion As Integer = verLauncher + 1


                ' Does nothing if the folder already exists, so a leftover folder is reused.
                My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\_DownloadPatchFiles")
                ' Asynchronous; progress goes to ProgChanged and completion to DownloadCompleted.
                PatchClient.DownloadFileAsync(New Uri("https://updates.example/GallaliaLauncher/Update/Update_" & CStr(newLauncherVersion) & ".zip"),
            Application.StartupPath & "\_DownloadPatchFiles\Update_" & CStr(newLauncherVersion) & ".zip")

                CurrentProgressLabel.Text = "Downloading Update..."
                CurrentProgressLabel.Refresh()
                CurrentFileLabel.Text = "Downloading: Update_" & CStr(newLauncherVersion) & ".zip"
                CurrentFileLabel.Refresh()
            Else
                teste("No update available: Server version " & serRev & ", Local version " & verLauncher)
                MessageBox.Show("Sudah versi terbaru!")
                PlayNowButton.Visible = True
                UpdateButton.Visible = False
                CurrentProgressLabel.Text = "Ready to Play!"

            End If

        Catch ex As Exception
            teste("[ERROR] UPDATE: " & ex.Message)
            MessageBox.Show("Gagal memeriksa update: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Mirrors the ini counter into F_R2 on each tick; Int32.Parse throws if the stored value is
    ''' not numeric.
    ''' </summary>
    Private Sub Timer7_Tick(sender As Object, e As EventArgs) Handles Timer7.Tick
        Dim number As Integer

        number = Int32.Parse(LerArquivo(Application.StartupPath & "\GallaliaUPDATE.ini", "GallaliaUPDATE", "version_launcher", "0"))
        F_R2.Text = number
    End Sub
    ''' <summary>
    ''' Opens, appends one line stamped with year/month/day and hours:minutes, then closes
    ''' Launcher.log in the startup folder on each call; a locked file makes the caller's call
    ''' throw.
    ''' </summary>
    Private Sub teste(texto As String)
        Dim data As DateTime
        data = DateTime.Now
        Dim sw As New StreamWriter(Application.StartupPath & "\Launcher.log", True)
        sw.WriteLine("[" & data.ToString("yyyy/MM/dd") & " | " & data.ToString("HH:mm") & "] " & texto)
        sw.Flush()
        sw.Close()
    End Sub
    Private Sub Config_Click(sender As Object, e As EventArgs) Handles Config.Click
        ' Checked and started relative to the current directory, not the startup folder.
        If System.IO.File.Exists("PBConfig.exe") Then
            Process.Start("PBConfig.exe")
        Else
            teste("[ERROR] Gallalia-Client Is File Not Found")
            MessageBox.Show("EROR: Patch Gallalia-Client Not Available")

        End If
    End Sub
    ''' <summary>
    ''' Deletes the game DLLs first, then starts the async repair download whose completion runs
    ''' ExtractRepairZip; Play stays disabled until Done re-enables it.
    ''' </summary>
    Private Sub Repair_Click(sender As Object, e As EventArgs) Handles Repair.Click
        Try
            DeleteGameFiles()
            My.Computer.FileSystem.CreateDirectory(RepairFolder)
            PlayNowButton.Enabled = False
            ActiveProgressFill.Width = 0
            TotalProgressFill.Width = 0
            RepairClient.DownloadFileAsync(New Uri(RepairZipUrl), RepairZipPath)
        Catch
            teste("[ERROR] Código 3*2")
            MessageBox.Show("error")
        End Try
    End Sub
    ''' <summary>
    ''' Moves each DLL out of the FileFixed subfolder; File.Move throws if the target exists or the
    ''' source is missing, so DeleteGameFiles must have run on the same names, and the first failure
    ''' skips the rest and Done.
    ''' </summary>
    Sub RestoreOriginalFiles()
        File.Move("FileFixed/" & bdcap32_dll, bdcap32_dll)
        File.Move("FileFixed/" & BugTrap_dll, BugTrap_dll)
        File.Move("FileFixed/" & CrashTrace_dll, CrashTrace_dll)
        File.Move("FileFixed/" & Crypto_dll, Crypto_dll)
        File.Move("FileFixed/" & D3DX9_38_dll, D3DX9_38_dll)
        File.Move("FileFixed/" & dbghelp_dll, dbghelp_dll)
        File.Move("FileFixed/" & fmodex_dll, fmodex_dll)
        File.Move("FileFixed/" & i3BaseDx_dll, i3BaseDx_dll)
        File.Move("FileFixed/" & i3BaseDx_Cli_dll, i3BaseDx_Cli_dll)
        File.Move("FileFixed/" & i3BaseDx_orig_dll, i3BaseDx_orig_dll)
        File.Move("FileFixed/" & i3FrameworkDx_dll, i3FrameworkDx_dll)
        File.Move("FileFixed/" & i3FrameworkDx_orig_dll, i3FrameworkDx_orig_dll)
        File.Move("FileFixed/" & NxCooking_2_8_1_dll, NxCooking_2_8_1_dll)
        File.Move("FileFixed/" & PhysXCore_2_8_1_dll, PhysXCore_2_8_1_dll)
        File.Move("FileFixed/" & PhysXLoader_2_8_1_dll, PhysXLoader_2_8_1_dll)
        File.Move("FileFixed/" & zlib_dll, zlib_dll)
        File.Move("FileFixed/" & zlib1_dll, zlib1_dll)
        File.Move("FileFixed/" & lua5_1_dll, lua5_1_dll)

        File.Move("FileFixed/i3GfxDx.dll", "i3GfxDx.dll")
        File.Move("FileFixed/i3GfxDx_orig.dll", "i3GfxDx_orig.dll")
        File.Move("FileFixed/i3GuiDx.dll", "i3GuiDx.dll")
        File.Move("FileFixed/i3InputDx.dll", "i3InputDx.dll")
        File.Move("FileFixed/i3InputDx_orig.dll", "i3InputDx_orig.dll")
        File.Move("FileFixed/i3MathDx.dll", "i3MathDx.dll")
        File.Move("FileFixed/i3NetworkDx.dll", "i3NetworkDx.dll")
        File.Move("FileFixed/i3NetworkDx_Cli.dll", "i3NetworkDx_Cli.dll")
        File.Move("FileFixed/i3OptDx.dll", "i3OptDx.dll")
        File.Move("FileFixed/i3SceneDx.dll", "i3SceneDx.dll")
        File.Move("FileFixed/i3SceneDx_orig.dll", "i3SceneDx_orig.dll")
        File.Move("FileFixed/i3SceneUtilDx.dll", "i3SceneUtilDx.dll")
        File.Move("FileFixed/i3SoundDx.dll", "i3SoundDx.dll")
        File.Move("FileFixed/KbdHook.dll", "KbdHook.dll")
        File.Move("FileFixed/libogg.dll", "libogg.dll")
        File.Move("FileFixed/libpng.dll", "libpng.dll")
        File.Move("FileFixed/libvorbis.dll", "libvorbis.dll")
        File.Move("FileFixed/libvorbisfile.dll", "libvorbisfile.dll")
        File.Move("FileFixed/lua.dll", "lua.dll")
        File.Move("FileFixed/MFC71.dll", "MFC71.dll")
        File.Move("FileFixed/mfc71d.dll", "mfc71d.dll")
        File.Move("FileFixed/msvcp71.dll", "msvcp71.dll")
        File.Move("FileFixed/msvcp71d.dll", "msvcp71d.dll")
        File.Move("FileFixed/msvcr71.dll", "msvcr71.dll")
        File.Move("FileFixed/msvcr71d.dll", "msvcr71d.dll")
        File.Move("FileFixed/NxCharacter.2.8.1.dll", "NxCharacter.2.8.1.dll")
        File.Move("FileFixed/NxCharacter.2.8.1_orig.dll", "NxCharacter.2.8.1_orig.dll")
        Done()
    End Sub
    ''' <summary>
    ''' Same name list as RestoreOriginalFiles, resolved against the current directory; File.Delete
    ''' ignores files that are not there.
    ''' </summary>
    Sub DeleteGameFiles()
        File.Delete(bdcap32_dll)
        File.Delete(BugTrap_dll)
        File.Delete(CrashTrace_dll)
        File.Delete(Crypto_dll)
        File.Delete(D3DX9_38_dll)
        File.Delete(dbghelp_dll)
        File.Delete(fmodex_dll)
        File.Delete(i3BaseDx_dll)
        File.Delete(i3BaseDx_Cli_dll)
        File.Delete(i3BaseDx_orig_dll)
        File.Delete(i3FrameworkDx_dll)
        File.Delete(i3FrameworkDx_orig_dll)
        File.Delete(NxCooking_2_8_1_dll)
        File.Delete(PhysXCore_2_8_1_dll)
        File.Delete(PhysXLoader_2_8_1_dll)
        File.Delete(zlib_dll)
        File.Delete(zlib1_dll)
        File.Delete(lua5_1_dll)

        File.Delete("i3GfxDx.dll")
        File.Delete("i3GfxDx_orig.dll")
        File.Delete("i3GuiDx.dll")
        File.Delete("i3InputDx.dll")
        File.Delete("i3InputDx_orig.dll")
        File.Delete("i3MathDx.dll")
        File.Delete("i3NetworkDx.dll")
        File.Delete("i3NetworkDx_Cli.dll")
        File.Delete("i3OptDx.dll")
        File.Delete("i3SceneDx.dll")
        File.Delete("i3SceneDx_orig.dll")
        File.Delete("i3SceneUtilDx.dll")
        File.Delete("i3SoundDx.dll")
        File.Delete("KbdHook.dll")
        File.Delete("libogg.dll")
        File.Delete("libpng.dll")
        File.Delete("libvorbis.dll")
        File.Delete("libvorbisfile.dll")
        File.Delete("lua.dll")
        File.Delete("MFC71.dll")
        File.Delete("mfc71d.dll")
        File.Delete("msvcp71.dll")
        File.Delete("msvcp71d.dll")
        File.Delete("msvcr71.dll")
        File.Delete("msvcr71d.dll")
        File.Delete("NxCharacter.2.8.1.dll")
        File.Delete("NxCharacter.2.8.1_orig.dll")

    End Sub
    ''' <summary>
    ''' Shows megabytes with two decimals (5,242,880 bytes prints "5.00") and scales the active bar
    ''' to 640 pixels: 3 MB of 12 MB gives 160.
    ''' </summary>
    Private Sub ProgChanged(sender As Object, e As DownloadProgressChangedEventArgs)
        TotalLabel.Text = String.Format("{0} MB's / {1} MB's",
            (CDec(e.BytesReceived) / 1024 / 1024).ToString("0.00"),
            (CDec(e.TotalBytesToReceive) / 1024 / 1024).ToString("0.00"))

        ' TotalBytesToReceive is -1 when the server sends no length, so the bar is only moved when
        ' the size is known.
        If e.TotalBytesToReceive > 0 Then
            ActiveProgressFill.Width = CInt((e.BytesReceived * 640) / e.TotalBytesToReceive)
        End If
    End Sub

    Private Sub SHA_3_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles SHA_3.DocumentCompleted
    End Sub

    Private Sub SHA_1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles SHA_1.DocumentCompleted
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub PictureBox3_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub RHLauncher_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    ''' <summary>
    ''' Waits until both version labels hold text, then stops Timer20 and compares the parsed ini
    ''' counter with the server number: server 5 and ini 3 shows Update, while equal or lower shows
    ''' Play.
    ''' </summary>
    Private Sub CheckForUpdates()
        teste("=== CheckForUpdates CALLED ===")
        teste("F_R3.Text (server): " & F_R3.Text)
        teste("F_R4.Text: " & F_R4.Text)

        ' Both loaders store "0" on failure, so this wait only repeats when a download returned
        ' empty text.
        If String.IsNullOrEmpty(F_R3.Text) OrElse String.IsNullOrEmpty(F_R4.Text) Then
            teste("Waiting for server data...")
            Exit Sub
        End If

        Timer20.Stop()

        Dim currentVersionPath As String = Path.Combine(Application.StartupPath, "GallaliaUPDATE.ini")
        Dim verLauncherStr As String = LerArquivo(currentVersionPath, "GallaliaUPDATE", "version_launcher", "0")
        Dim serverVerStr As String = F_R3.Text.Trim()

        teste("Local version from file: " & verLauncherStr)
        teste("Server version: " & serverVerStr)

        Dim serLauncher As Integer = 0
        Dim fileLauncher As Integer = 0

        ' Use TryParse to handle potential non-numeric strings safely
        Integer.TryParse(verLauncherStr, fileLauncher)
        Integer.TryParse(serverVerStr, serLauncher)

        teste("Parsed Local: " & fileLauncher & ", Parsed Server: " & serLauncher)

        If serLauncher <= fileLauncher Then
            teste("Showing Play Now button (up to date)")
            PlayNowButton.Visible = True
            UpdateButton.Visible = False
            CurrentProgressLabel.Text = "Ready to Play!"
            ' 640 is the full bar width used by the progress scaling methods.
            ActiveProgressFill.Width = 640
            TotalProgressFill.Width = 640
        Else
            teste("Showing Update button (new version available)")
            ActiveProgressFill.Width = 0
            TotalProgressFill.Width = 0

            ' Falls back to a built message with the server number when no text was set in
            ' LauncherConfig.update.
            If String.IsNullOrEmpty(LauncherConfig.update) Then
                CurrentProgressLabel.Text = "New Update Available: v" & serverVerStr
            Else
                CurrentProgressLabel.Text = LauncherConfig.update
            End If

            PlayNowButton.Visible = False
            UpdateButton.Visible = True
            teste("Version Mismatch: Local=" & fileLauncher & " Server=" & serLauncher)
        End If

        teste("=== CheckForUpdates END ===")
    End Sub

    Private Sub Timer20_Tick(sender As Object, e As EventArgs) Handles Timer20.Tick
        CheckForUpdates()
    End Sub

    Private Sub INFO2_2_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub INFO1_1_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Chooses a gateway address, starts the client executable from the startup folder with that
    ''' address as its only argument, then closes the launcher.
    ''' </summary>
    Private Sub PlayNowButton_Click(sender As Object, e As EventArgs) Handles PlayNowButton.Click
        Try
            ' Target EXE for launching
            Dim execPath As String = Path.Combine(Application.StartupPath, "Gallalia-Client.exe")

            ' Default fallback gateway kalau server gateway-pick unreachable
            ' (IP statis publik dengan port gateway 8080 default)
            Dim gateway As String = "http://203.0.113.17:8080/"

            ' Optional: coba fetch gateway terpilih dari server.
            ' Server return hanya "IP" (tanpa port) — kita asumsikan port 8080.
            Try
                Dim gw As New WebClient()
                Dim resp As String = gw.DownloadString("https://updates.example/gateway-pick.php").Trim()
                ' The reply must be 7 to 15 characters with a dot and parse as an IP address,
                ' matching the shortest and longest dotted IPv4 forms; anything else keeps the
                ' fallback.
                If resp.Length >= 7 AndAlso resp.Length <= 15 AndAlso resp.Contains(".") AndAlso IPAddress.TryParse(resp, Nothing) Then
                    gateway = "http://" & resp & ":8080/"
                End If
            Catch ex As Exception
                teste("[WARN] gateway-pick gagal, memakai fallback " & gateway)
            End Try

            Dim psi As New ProcessStartInfo()
            psi.FileName = execPath
            psi.WorkingDirectory = Application.StartupPath
            ' Wrapped in quotes so the client receives the whole URL as a single argument.
            psi.Arguments = """" & gateway & """"
            psi.UseShellExecute = False

            Process.Start(psi)
            ' The launcher exits right after starting the client and does not wait for it.
            Application.Exit()
        Catch ex As Exception
            MsgBox("Launch Error: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
