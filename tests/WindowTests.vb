''' <summary>
''' Checks the main window's buttons and dragging. Play Now starts the client with a gateway address
''' and closes the window, or shows an error and stays when the client is missing. Close asks before
''' exiting, and dragging the background moves the window by the cursor's travel.
''' </summary>
Public Class WindowTests
    Implements IDisposable
    Private ReadOnly Launcher As New Launch

    <Theory>
    <InlineData("127.0.0.1", "http://127.0.0.1:8080/")>
    <InlineData("busy", "http://203.0.113.17:8080/")>
    Public Sub PlayNowStartsTheClientWithTheGatewayAndExits(reply As String, gateway As String)
        Launch.Serve("gateway-pick.php", reply)
        ' Copied under the client's name, the Recorder writes its arguments to
        ' Gallalia-Client.exe.started, which the test reads back.
        File.Copy(Path.Combine(Launch.Game, "Recorder.exe"), Path.Combine(Launch.Game, "Gallalia-Client.exe"))
        Dim form = Launcher.Open("2")
        form.PlayNowButton.PerformClick()
        Assert.True(Launch.WaitFor(Function() Launch.Read("Gallalia-Client.exe.started") <> ""))
        Assert.Equal(gateway, Launch.Read("Gallalia-Client.exe.started").Trim())
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub PlayNowWithoutTheClientShowsTheErrorAndStays()
        Dim form = Launcher.Open("2")
        form.PlayNowButton.PerformClick()
        Assert.StartsWith("Launch Error: ", Assert.Single(Launcher.Messages))
        Assert.True(form.Visible)
    End Sub

    <Fact>
    Public Sub CloseAsksAndExitsOnlyOnOk()
        Dim form = Launcher.Open("2")
        ' The first confirmation gets Cancel; the second finds the queue empty and gets OK from
        ' Answer.
        Launcher.Answers.Enqueue(DialogResult.Cancel)
        form.CloseButton.PerformClick()
        Assert.Equal("Exit Launcher?", Assert.Single(Launcher.Messages))
        Assert.True(form.Visible)
        form.CloseButton.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub DraggingTheBackgroundMovesTheWindow()
        Dim form = Launcher.Open("2")
        Dim before As Point = form.Location
        ' The protected mouse handlers are invoked by reflection so the drag runs without real
        ' input; the event carries 0, 0, so the movement can only come from Cursor.Position.
        Dim mouse = Sub(handler As String)
                        GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                            Invoke(form.BackgroundPicture, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                    End Sub
        Cursor.Position = New Point(400, 300)
        mouse("OnMouseDown")
        Cursor.Position = New Point(450, 320)
        mouse("OnMouseMove")
        mouse("OnMouseUp")
        ' The cursor moved 50 right and 20 down between press and move, so the window must move by
        ' the same amount.
        Assert.Equal(New Point(before.X + 50, before.Y + 20), form.Location)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Launcher.Dispose()
    End Sub
End Class
