Imports System.Net
Imports System.Net.Sockets
Imports WMPLib

Public Class TrayAndUpdateTests

    <Fact>
    Public Sub TheWindowGoesToTheTrayAndItsItemsActAsTheButtons()
        Using ui As New Ui
            ui.Start()
            For Each name In {"a.wav", "b.wav"}
                ui.Wav(name, 30)
            Next
            PlaylistTests.NewPlaylist(ui)
            Dim f = ui.Form
            f.MinimizeToSystemTrayToolStripMenuItem.PerformClick()
            Assert.False(f.Visible)
            Assert.True(f.Sys.Visible)
            f.PlayPauseToolStripMenuItem.PerformClick()
            ' Play/Pause is expected to pause, so the playlist must already be playing by the time
            ' the window is in the tray.
            Assert.Equal(WMPPlayState.wmppsPaused, f.MainPlayer.playState)
            f.NextToolStripMenuItem.PerformClick()
            Assert.Equal("Tr02.b.wav", ui.Playing)
            f.PreviousToolStripMenuItem.PerformClick()
            Assert.Equal("Tr01.a.wav", ui.Playing)
            f.StopToolStripMenuItem.PerformClick()
            Assert.Equal(WMPPlayState.wmppsStopped, f.MainPlayer.playState)
            ' OnMouseHover is protected on ToolStripItem, so reflection is the only way to raise
            ' the hover that a real pointer would cause.
            Dim hover = GetType(ToolStripItem).GetMethod("OnMouseHover", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim modes As New List(Of String)
            ' Each pass clicks Replay once, checks that the context menu stays open after the
            ' click, and then records the item's text as shown after a hover.
            For i = 1 To 4
                f.ReplayToolStripMenuItem.PerformClick()
                Assert.True(f.ContextMenuStrip1.Visible)
                hover.Invoke(f.ReplayToolStripMenuItem, {EventArgs.Empty})
                modes.Add(f.ReplayToolStripMenuItem.Text)
            Next
            ' Four clicks walk through four distinct modes in this order, starting from the mode
            ' that follows the form's initial one.
            Assert.Equal({"Replays Playlist", "Replays One Item", "Shuffles Playlist", "Doesn't Replay"}, modes)
            ' The earlier clicks left the menu open, so it is closed before the tray's Show item
            ' is used.
            f.ContextMenuStrip1.Close()
            f.ShowToolStripMenuItem.PerformClick()
            Assert.True(f.Visible)
            Assert.False(f.Sys.Visible)
            f.MinimizeToSystemTrayToolStripMenuItem.PerformClick()
            ' The protected double-click handler is raised through reflection and must restore the
            ' window just as the Show item does.
            GetType(NotifyIcon).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Sys, {EventArgs.Empty})
            Assert.True(f.Visible)
            Assert.False(f.Sys.Visible)
        End Using
    End Sub

    ''' <summary>Answers one proxied request with the given text and returns its request line.</summary>
    Private Shared Function Respond(ByVal listener As TcpListener, ByVal body As String) As Threading.Tasks.Task(Of String)
        ' The accept blocks, so it runs on a pool thread while the UI thread sits in the click and
        ' its modal message box.
        Return Threading.Tasks.Task.Run(Function()
                                            Using client = listener.AcceptTcpClient(), stream = client.GetStream()
                                                Dim reader As New StreamReader(stream)
                                                Dim request = reader.ReadLine()
                                                ' Drains the request headers up to the blank line;
                                                ' because VB compares Nothing as equal to "", the
                                                ' loop also ends if the client closes early.
                                                Do While reader.ReadLine() <> ""
                                                Loop
                                                ' The body's character count matches its UTF-8 byte
                                                ' count only for ASCII text, such as the text this
                                                ' test serves.
                                                Dim reply = Text.Encoding.UTF8.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & body)
                                                stream.Write(reply, 0, reply.Length)
                                                Return request
                                            End Using
                                        End Function)
    End Function

    <Fact>
    Public Sub CheckForUpdatesShowsTheServedTextOrTheError()
        ' Port 0 lets the system pick a free port, which is read back on the next line.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        Dim saved = WebRequest.DefaultWebProxy
        Try
            ' With the proxy pointed here, the app's update request reaches the listener in
            ' absolute form, so the request line carries the full URL.
            WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", port)
            Using ui As New Ui
                Dim f = ui.Start()
                Dim served = Respond(listener, "GarleVik 2.0 is out")
                ' The answer is queued before the click because the click blocks in a modal MsgBox
                ' until Ui's timer answers it and records its text.
                ui.AnswerMessage(DialogResult.OK)
                f.CheckForUpdatesToolStripMenuItem.PerformClick()
                Assert.Equal("GET http://updates.example/mdws.srbupdate HTTP/1.1", served.Result)
                Assert.Equal("GarleVik 2.0 is out", ui.Messages.Last())
                ' Once the listener is stopped, the proxy connection is refused, so the second
                ' check must show the error text.
                listener.Stop()
                ui.AnswerMessage(DialogResult.OK)
                f.CheckForUpdatesToolStripMenuItem.PerformClick()
                Assert.Equal("Error retrieving update information, check you internet connection and try again.", ui.Messages.Last())
            End Using
        Finally
            listener.Stop()
            ' DefaultWebProxy is process-wide, so it is restored even when an assertion fails.
            WebRequest.DefaultWebProxy = saved
        End Try
    End Sub
End Class
