Imports Ionic.Zip

''' <summary>
''' Starts the built program as the association's command does (`"exe" "file" `) and watches its
''' window with xdotool.
''' </summary>
Public Class CommandLineTests

    ''' <summary>
    ''' Runs xdotool with the given arguments, waits for it to exit and returns its trimmed standard
    ''' output, which is empty when a search finds nothing.
    ''' </summary>
    Private Shared Function Tool(ByVal args As String) As String
        Using p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ''' <summary>Waits for a window whose title starts with the given text and returns its id.</summary>
    Private Shared Function WaitForWindow(ByVal title As String) As String
        ' Polls up to 150 times, 200 ms apart, so a window has about 30 seconds to appear before
        ' the TimeoutException.
        For i = 1 To 150
            ' xdotool reads the name as a regular expression: the caret anchors it at the title's
            ' start and each dot is escaped to match only a dot. The first of the
            ' newline-separated ids is used.
            Dim id = Tool("search --name ""^" & title.Replace(".", "\.") & """").Split(ChrW(10)).First()
            If id <> "" Then Return id
            Threading.Thread.Sleep(200)
        Next
        Throw New TimeoutException("no window " & title)
    End Function

    ''' <summary>
    ''' Runs the built exe under mono with the file wrapped in literal quote marks and an empty
    ''' argument after it, to mirror the association's "exe" "%1" with its quoted path and trailing
    ''' space. The working folder is the test's folder, where the test later looks for the temp
    ''' folder.
    ''' </summary>
    Private Shared Function Start(ByVal ui As Ui, ByVal file As String) As Process
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GarleVik.exe")
        Return Process.Start(New ProcessStartInfo("mono", """" & exe & """ ""\""" & file & "\"""" """"") With {.UseShellExecute = False, .WorkingDirectory = ui.Folder})
    End Function

    ''' <summary>
    ''' Writes list.mdws as a zip of three 30-second tracks, stored at the archive's root under
    ''' their Tr-numbered names.
    ''' </summary>
    Private Shared Function Playlist(ByVal ui As Ui) As String
        Dim list = Path.Combine(ui.Folder, "list.mdws")
        Using zip As New ZipFile
            For Each name In {"Tr01.a.wav", "Tr02.b.wav", "Tr03.c.wav"}
                zip.AddFile(ui.Wav(name, 30), "").FileName = name
            Next
            zip.Save(list)
        End Using
        Return list
    End Function

    <Fact>
    Public Sub APlaylistArgumentIsListedAndPlaysAndSaveWritesItBack()
        Using ui As New Ui
            Dim list = Playlist(ui)
            Using child = Start(ui, list)
                Try
                    ' The title is the program name, the first track and a space before the
                    ' position, so finding it shows the argument was opened and its first track
                    ' plays.
                    Dim window = WaitForWindow("GarleVik - Tr01.a.wav ")
                    Dim temp = Path.Combine(ui.Folder, Ui.TempFolder)
                    Assert.Equal({"Tr01.a.wav", "Tr02.b.wav", "Tr03.c.wav"}, Directory.GetFiles(temp).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
                    ' Deleting a track from the temp folder lets the test see that Save writes the
                    ' folder's files back: the list should then hold two entries.
                    File.Delete(Path.Combine(temp, "Tr03.c.wav"))
                    ' The window is scaled to its font: the Save button's centre is (700, 111) of 731 x 614.
                    Dim size = Tool("getwindowgeometry --shell " & window).Split(ChrW(10)).Where(Function(l) l.StartsWith("WIDTH=") Or l.StartsWith("HEIGHT=")).Select(Function(l) CInt(l.Split("="c)(1))).ToArray()
                    ' Scaled to the window's real size: for example, a 1462 x 1228 window gives a
                    ' click at (1400, 222).
                    Tool("mousemove --window " & window & " " & size(0) * 700 \ 731 & " " & size(1) * 111 \ 614 & " click 1")
                    ' Save runs in the other process, so the archive is reread every 200 ms for up
                    ' to ten seconds until it has two entries.
                    For i = 1 To 50
                        Threading.Thread.Sleep(200)
                        Using zip = ZipFile.Read(list)
                            If zip.Count = 2 Then Return
                        End Using
                    Next
                    Assert.Fail("Save did not write the playlist back")
                Finally
                    ' Killing the child in Finally ends it whether the test passed or failed.
                    child.Kill()
                End Try
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AnAudioFileArgumentPlaysAsAOneTrackPlaylist()
        Using ui As New Ui
            Using child = Start(ui, ui.Wav("song.wav", 30))
                Try
                    Dim window = WaitForWindow("GarleVik - Tr01.song.wav ")
                    Dim temp = Path.Combine(ui.Folder, Ui.TempFolder)
                    ' An audio file given alone is copied into the temp folder as the single track
                    ' Tr01.song.wav.
                    Assert.Equal({"Tr01.song.wav"}, Directory.GetFiles(temp).Select(Function(f) Path.GetFileName(f)))
                    ' Open Playlist (centre (700, 44)): the new window loads the chosen list and does
                    ' not read the program's argument again.
                    Dim list = Playlist(ui)
                    Dim size = Tool("getwindowgeometry --shell " & window).Split(ChrW(10)).Where(Function(l) l.StartsWith("WIDTH=") Or l.StartsWith("HEIGHT=")).Select(Function(l) CInt(l.Split("="c)(1))).ToArray()
                    ' Uses the same scaling as the Save test, with the Open Playlist button's
                    ' centre at (700, 44).
                    Tool("mousemove --window " & window & " " & size(0) * 700 \ 731 & " " & size(1) * 44 \ 614 & " click 1")
                    Dim dialog = WaitForWindow("Choose Playlist")
                    Tool("windowfocus " & dialog)
                    ' The chosen list's path is typed into the dialog and confirmed with Return.
                    Tool("type --window " & dialog & " " & list)
                    Tool("key --window " & dialog & " Return")
                    WaitForWindow("GarleVik - Tr01.a.wav ")
                    ' Only the new list's three tracks remain, so Tr01.song.wav from the argument
                    ' is not brought back.
                    Assert.Equal({"Tr01.a.wav", "Tr02.b.wav", "Tr03.c.wav"}, Directory.GetFiles(temp).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
                Finally
                    child.Kill()
                End Try
            End Using
        End Using
    End Sub
End Class
