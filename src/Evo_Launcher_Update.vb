Imports System.IO
Imports System.Net

Public Class Evo_Launcher_Update
    ''' <summary>
    ''' Seconds counted down by Timer3 before the new launcher is started; Label2 shows each
    ''' remaining value.
    ''' </summary>
    Dim countdown As Integer = 10
    ''' <summary>
    ''' Ticks Timer4 waits after the bar fills before Timer3 starts; each tick also sleeps one
    ''' second.
    ''' </summary>
    Dim delay As Integer = 3
    ''' <summary>
    ''' Replaced by a fresh instance in Load; WithEvents moves the DownloadFileCompleted handler to
    ''' the new instance.
    ''' </summary>
    Private WithEvents LauncherDownload As New WebClient
    Private WithEvents WC2 As New WebClient
    Private WithEvents WC6 As New WebClient
    Private WithEvents WC7 As New WebClient
    Private WithEvents WC4 As New WebClient
    Private UpdateIniUrl As String = "http://update-host.example/yume/GallaliaUPDATE.ini"
    Private UpdateIniPath As String = "GallaliaUPDATE.ini"

    ''' <summary>
    ''' Stores the cursor's offset from the form's top-left corner so MouseMove can keep that offset
    ''' while dragging the borderless window.
    ''' </summary>
    Private Sub Label5_MouseDown(sender As Object, e As MouseEventArgs) Handles Label5.MouseDown
        drag = True
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer

    ''' <summary>
    ''' Moves the form only between MouseDown and MouseUp; subtracting the stored offset keeps the
    ''' grab point under the cursor.
    ''' </summary>
    Private Sub Label5_MouseMove(sender As Object, e As MouseEventArgs) Handles Label5.MouseMove
        If drag Then
            Top = Windows.Forms.Cursor.Position.Y - mousey
            Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub Label5_MouseUp(sender As Object, e As MouseEventArgs) Handles Label5.MouseUp
        drag = False
    End Sub

    ''' <summary>
    ''' Acts only on error. It deletes the partial file and unhides the backup, because ToggleHidden
    ''' flips the flag set in Load. It then renames the backup to the original name and closes. On
    ''' success nothing happens here; Timer2 drives the next step.
    ''' </summary>
    Private Sub DownloadCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles LauncherDownload.DownloadFileCompleted
        If e.Error IsNot Nothing Then
            File.Delete("Gallalia-Launcher.exe")
            ToggleHidden()
            My.Computer.FileSystem.RenameFile("Gallalia-Launcher.exe1", "Gallalia-Launcher.exe")
            MessageBox.Show("Launcher update failed: " & e.Error.Message)
            Me.Close()
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Stopping first means later ticks cannot start a second download.
        Timer1.Stop()
        Try
            AddHandler LauncherDownload.DownloadProgressChanged, AddressOf ProgChanged
            LauncherDownload.DownloadFileAsync(New Uri("https://launcher-host.example/GameLauncher/Launcher/RohanLauncher_" + F_1.Text + ".exe"), "Gallalia-Launcher.exe")
        Catch R As Exception
            ' A synchronous exception goes through the same failure path as an asynchronous
            ' download error.
            DownloadCompleted(LauncherDownload, New System.ComponentModel.AsyncCompletedEventArgs(R, False, Nothing))
        End Try
    End Sub

    Private Sub ProgChanged(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs)
        ' Timer2 polls this value to size PictureBox2.
        pbStatus.Value = e.ProgressPercentage
        lblProgPerc.Text = e.ProgressPercentage.ToString + "%"
        ' Converts bytes to megabytes: 5,242,880 bytes received shows as "5.00".
        lblln.Text = String.Format("{0} MB's / {1} MB's", (CDec(e.BytesReceived) / 1024D / 1024D).ToString("0.00"), (CDec(e.TotalBytesToReceive) / 1024D / 1024D).ToString("0.00"))
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If pbStatus.Value > 0 Then
            PictureBox2.Visible = True
            ' Scales the 0–100 progress to a 528-pixel bar; for example, 50 percent gives 264
            ' pixels.
            PictureBox2.Width = pbStatus.Value * 5.28

        End If
        If pbStatus.Value >= 100 Then
            PictureBox2.Width = 528
            Timer2.Stop()
            Timer4.Start()

        End If
    End Sub

    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        ' At zero it starts the downloaded launcher and closes this form, which also closes the
        ' other forms through FormClosing; from 10 this takes ten further ticks.
        If countdown = 0 Then
            Timer3.Stop()
            Process.Start("Gallalia-Launcher.exe")
            Me.Close()

        Else
            countdown = countdown - 1
            Label2.Text = countdown
            ' Sleep blocks the UI thread for a second on each tick.
            System.Threading.Thread.Sleep(1000)
        End If


    End Sub

    ''' <summary>
    ''' Closes every open form and calls Process.Start once per form in the collection.
    ''' </summary>
    Sub Sukses()

        Dim frms As Object

        For Each frms In My.Application.OpenForms

            frms.close()
            Process.Start("Gallalia-Launcher.exe")
        Next
    End Sub

    Private Icons1 As Icon = My.Resources.sw
    ''' <summary>
    ''' The version string must be read before Timer1 builds the download URL from F_1.Text. The
    ''' current launcher must be renamed before the download writes a new file under its name.
    ''' </summary>
    Private Sub Evo_Launcher_Update_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.sw
        Me.FormBorderStyle = FormBorderStyle.None
        LauncherDownload = New WebClient
        Try
            F_1.Text = New WebClient().DownloadString("https://launcher-host.example/GameLauncher/Version/Launcher").Trim()
        Catch ex As Exception
            MessageBox.Show("Launcher update failed: " & ex.Message)
            Me.Close()
            Return
        End Try

        ' The Windows Forms tick cannot fire until Load returns on the UI thread, so the rename
        ' below still happens before the download.
        Timer1.Start()
        Me.Icon = Icons1
        ' Removes any earlier backup so the rename does not meet an existing target.
        File.Delete("Gallalia-Launcher.exe1")
        My.Computer.FileSystem.RenameFile("Gallalia-Launcher.exe", "Gallalia-Launcher.exe1")


        ToggleHidden()
        TotalBar.Width = 0
    End Sub
    Private Sub Evo_Launcher_Update_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim frms As Object

        ' ToArray takes a snapshot first, because closing forms changes OpenForms during the loop.
        For Each frms In My.Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot Me).ToArray()

            frms.close()
        Next

    End Sub

    Public Shared Function RemoveAttribute(ByVal attributes As FileAttributes, attributesToRemove As FileAttributes) As System.IO.FileAttributes
        ' Clears flags by masking; for example, Hidden|ReadOnly with Hidden removed leaves
        ' ReadOnly.
        Return attributes And Not attributesToRemove
    End Function

    ''' <summary>
    ''' Flips the backup file's Hidden flag, so paired calls restore its visibility; an empty file
    ''' is created first if it is missing.
    ''' </summary>
    Private Sub ToggleHidden()
        ' Set the file name.
        Dim fileName As String = "Gallalia-Launcher.exe1"

        ' Create the file.
        If (Not File.Exists(fileName)) Then
            File.Create(fileName)
        End If

        ' Get the file attributes for the file.
        Dim attributes As FileAttributes = File.GetAttributes(fileName)

        If ((attributes And FileAttributes.Hidden) = FileAttributes.Hidden) Then
            ' Make the file visible.
            attributes = RemoveAttribute(attributes, FileAttributes.Hidden)
            File.SetAttributes(fileName, attributes)
            Console.WriteLine("The {0} file is no longer hidden.", fileName)
        Else
            ' Make the file hidden.
            File.SetAttributes(fileName, File.GetAttributes(fileName) Or FileAttributes.Hidden)
            Console.WriteLine("The {0} file is now hidden.", fileName)
        End If
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Timer4_Tick(sender As Object, e As EventArgs) Handles Timer4.Tick
        If delay = 0 Then
            Timer4.Stop()
            ' Moves asw123 and Label2 to fixed positions before the countdown starts.
            asw123.Location = New Point(42, 36)
            Label2.Location = New Point(246, 121)
            Timer3.Start()


        Else
            delay = delay - 1

            System.Threading.Thread.Sleep(1000)
        End If
    End Sub
End Class
