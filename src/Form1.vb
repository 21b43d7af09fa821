' A music player form that keeps a playlist as a zip archive with a .mdws extension and plays it
' from a fixed temp folder. Each song there is named with a two-digit TrNN. prefix that gives its
' place. spl holds those file names joined by "/" in list order, and PlayL shows one row per song,
' so row i and the i-th part of spl name the same file. lastplayed holds the current row, and
' ControlTimer watches for a stop and moves on according to replay. Reordering, adding and
' removing rename the temp files and rebuild spl; saving zips the temp folder back into curpl.
Imports Ionic.Zip
Imports WMPLib
Imports System.Net
Public Class Form1
    ''' <summary>
    ''' File names of the temp folder joined by "/" in row order, such as "Tr01.a.mp3/Tr02.b.mp3";
    ''' "" means nothing is loaded. Every player call splits it and indexes the parts by row number.
    ''' </summary>
    Dim spl As String = ""
    ''' <summary>
    ''' Set by CompressDir: True after a save, False when the folder holds 100 files or more.
    ''' newPlaylist_Click reads it to decide whether to load the new archive.
    ''' </summary>
    Dim compdone As Boolean
    ''' <summary>
    ''' True only on a form prepared by PlayOpened; Form1_Load then skips the command line and the
    ''' first-run association.
    ''' </summary>
    Dim opener As Boolean
    ''' <summary>
    ''' Archive path that save writes back to; "NONE" makes save ask for a path instead.
    ''' </summary>
    Dim curpl As String
    ''' <summary>
    ''' Zero-based row of the track last loaded. Previous, next and the replay modes step from it.
    ''' </summary>
    Dim lastplayed As Integer
    ''' <summary>
    ''' One of "none", "playlist", "media" or "shuffle"; Button9 cycles it and Timer1 picks the icon
    ''' from it.
    ''' </summary>
    Dim replay As String
    ''' <summary>
    ''' Row grabbed by PlayL_MouseDown and moved by PlayL_MouseUp.
    ''' </summary>
    Dim sel As ListViewItem
    ''' <summary>
    ''' True from a mouse press on a row until the release has moved it, so a press on empty space
    ''' starts no move.
    ''' </summary>
    Dim selyn As Boolean
    ''' <summary>
    ''' True for a list begun from one file through Button8 that has no archive yet; only then does
    ''' save offer a dialog.
    ''' </summary>
    Dim newpl As Boolean
    ''' <summary>
    ''' Fills PlayL and spl from the archive and extracts every accepted entry into the temp folder.
    ''' Any exception ends the load with a message, keeping the rows already added.
    ''' </summary>
    Private Sub UnzipFile(ByVal inp As String)
        Try
            Using zip1 As ZipFile = ZipFile.Read(inp)
                ' The maximum is the entry count, and skipped entries also add one, so the bar
                ' ends full.
                ToolStripProgressBar1.Value = 0
                ToolStripProgressBar1.Maximum = zip1.Entries.Count
                Dim e As ZipEntry
                For Each e In zip1
                    ' An entry whose path would resolve outside the temp folder, such as
                    ' "../x.mp3", gets no row and no part of spl, so rows and spl stay aligned.
                    If Not IsInsideFolder("C:/Valnetia Technologies/mdws-temp/", e.FileName) Then
                        ToolStripProgressBar1.Value += 1
                        Continue For
                    End If
                    If spl = "" Then
                        spl = e.FileName
                    Else
                        spl &= "/" & e.FileName
                    End If
                    Dim newi = New ListViewItem
                    newi.SubItems.Clear()
                    newi.BeginEdit()
                    Dim newiname = New ListViewItem.ListViewSubItem
                    ' The text before the first dot is the prefix, e.g. "Tr07.song.mp3" gives
                    ' "Tr07".
                    newiname.Text = e.FileName.Split(".")(0)
                    newi.Name = newiname.Text
                    newi.SubItems.Insert(0, newiname)
                    Dim newititle = New ListViewItem.ListViewSubItem
                    ' Dropping five characters removes "Tr07." and leaves "song.mp3". A name
                    ' shorter than five characters throws here and ends the load.
                    newititle.Text = e.FileName.Substring(5)
                    newi.SubItems.Insert(1, newititle)
                    PlayL.Items.Add(newi)
                    ' The row is added before the file exists on disk; an existing file of the
                    ' same name is overwritten.
                    e.Extract("C:/Valnetia Technologies/mdws-temp/", ExtractExistingFileAction.OverwriteSilently)
                    Threading.Thread.Sleep(20)
                    ToolStripProgressBar1.Value += 1
                Next e
                ToolStripStatusLabel1.Text = String.Format("Finished opening playlist with {0} songs", PlayL.Items.Count)
                ' Timer2 puts the status bar back to "Ready" on its first tick.
                Timer2.Start()
            End Using
        Catch ex As Exception
            MsgBox("Error : " & ex.Message, , "Extraction Error")
        End Try
    End Sub
    ''' <summary>
    ''' Tells whether entryName, joined to folder, still lies inside folder. GetFullPath resolves
    ''' ".." and turns "/" into the platform separator. The trailing separator keeps a sibling such
    ''' as "mdws-temp2" from passing the prefix test, and case is ignored. A name that GetFullPath
    ''' rejects throws, and the catch returns False, so the entry is skipped.
    ''' </summary>
    Private Function IsInsideFolder(ByVal folder As String, ByVal entryName As String) As Boolean
        Try
            Dim basePath As String = System.IO.Path.GetFullPath(folder)
            If Not basePath.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                basePath &= System.IO.Path.DirectorySeparatorChar
            End If
            Dim target As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(basePath, entryName))
            Return target.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Zips the audio files of a folder into a flat archive and sets compdone. The output always
    ''' ends in .mdws: "D:\songs" with no output gives "D:\songs.mdws", and an output of "D:\x.mp3"
    ''' gives "D:\x.mp3.mdws". An exception shows a message and leaves compdone unchanged.
    ''' </summary>
    Private Sub CompressDir(ByVal inputdirpath As String, Optional ByVal outputzippath As String = "NONE", Optional ByVal saver As Boolean = False)
        Try
            ' "NONE" is the default of the optional argument and means "name the archive after the
            ' folder".
            If outputzippath = "NONE" Then
                outputzippath = inputdirpath & ".mdws"
            ElseIf outputzippath.EndsWith(".mdws") Then
            Else
                outputzippath = outputzippath & ".mdws"
            End If
            Dim counter = 1
            Dim inpdir As New System.IO.DirectoryInfo(inputdirpath)
            ' The limit counts every file in the folder, audio or not. It keeps numbers to two
            ' digits, because "Tr100." would be six characters and the five-character Substring
            ' reads elsewhere would cut it wrongly.
            If inpdir.GetFiles().Count < 100 Then
                Using ziper As New ZipFile
                    ' Name order sets track order. With saver, the zero-padded TrNN prefixes sort
                    ' as numbers do (Tr09 before Tr10), so the saved archive keeps the list order.
                    For Each fil In inpdir.GetFiles.OrderBy(Function(f) f.Name)
                        Dim ext As String = fil.Extension.ToLower()
                        If ext.EndsWith("mp3") Or ext.EndsWith("wma") Or ext.EndsWith("wav") _
                            Or ext.EndsWith("mp2") Or ext.EndsWith("mpa") Or ext.EndsWith("mid") _
                            Or ext.EndsWith("midi") Or ext.EndsWith("rmi") Or ext.EndsWith("aif") _
                            Or ext.EndsWith("aifc") Or ext.EndsWith("aiff") Or ext.EndsWith("au") Or ext.EndsWith("snd") Then
                            ' Setting FileName afterwards stores the entry under a bare name with
                            ' no folder part, which is the form UnzipFile reads.
                            Dim entry As ZipEntry = ziper.AddFile(fil.FullName)
                            ' With saver, files already carry their TrNN. prefix from the temp
                            ' folder and keep it. Otherwise they are numbered in name
                            ' order, e.g. counter 7 gives "Tr07.x.mp3" and counter 12 gives
                            ' "Tr12.x.mp3".
                            If saver = True Then
                                entry.FileName = fil.Name
                            ElseIf counter < 10 Then
                                entry.FileName = "Tr0" & counter.ToString & "." & fil.Name
                            Else
                                entry.FileName = "Tr" & counter.ToString & "." & fil.Name
                            End If
                            ' Only audio files advance the counter, so numbers run on without gaps
                            ' even when other files sit between them.
                            counter += 1
                        End If
                    Next
                    ziper.Save(outputzippath)
                End Using
                compdone = True
            Else
                MsgBox("The number of songs  must be less than 100 songs")
                compdone = False
            End If
        Catch ex As Exception
            MsgBox("Error : " & ex.Message, , "Compression Error")
        End Try
    End Sub
    ''' <summary>
    ''' Runs in the elevated copy started by assoc. It writes the .mdws association under the
    ''' classes root, which needs admin rights, clears FirstTime and then ends the process, so that
    ''' copy never shows its window.
    ''' </summary>
    Sub CheckAssociation()
        My.Computer.Registry.ClassesRoot.CreateSubKey(".mdws").SetValue("", "MediaweesPlaylist", Microsoft.Win32.RegistryValueKind.String)
        ' The open command is the quoted executable path followed by the quoted file path and a
        ' trailing space. Form1_Load trims the command line by that shape.
        My.Computer.Registry.ClassesRoot.CreateSubKey("MediaweesPlaylist\shell\open\command").SetValue("", """" & Application.ExecutablePath & """ """ & "%1" & """ ", Microsoft.Win32.RegistryValueKind.String)
        My.Settings.FirstTime = False
        End
    End Sub

    ''' <summary>
    ''' Relaunches this executable elevated with "doassoc" and waits for it to finish. Declining the
    ''' elevation prompt makes Start throw, and the association is then skipped.
    ''' </summary>
    Public Sub assoc()
        Dim startInfo = New ProcessStartInfo()
        startInfo.Verb = "runas"
        startInfo.FileName = Application.ExecutablePath
        startInfo.Arguments = "doassoc"
        Dim proc As New Process
        proc.StartInfo = startInfo
        Try
            proc.Start()
            ' Waiting lets the elevated copy finish writing the keys before this instance goes on.
            proc.WaitForExit()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Command() returns the raw text after the executable name, quotes included.
        Dim argz As String = Microsoft.VisualBasic.Command()
        ' A form made by open_Click runs Load with opener already True, so it does not load the
        ' startup file again.
        If argz <> "" And opener = False Then
            ' "doassoc" is the argument assoc passes to the elevated copy.
            If My.Application.CommandLineArgs(0) <> "doassoc" Then
                ' Strips one leading and two trailing characters: "\"C:\a.mdws\" " becomes
                ' "C:\a.mdws", matching the command written by CheckAssociation.
                argz = argz.Substring(1, argz.Length - 3)
                Dim ext As String = argz.ToLower()
                If ext.EndsWith(".mdws") Then
                    PlayL.Items.Clear()
                    Try
                        ' The folder is emptied first so files from an earlier session do not mix
                        ' in. A missing folder throws, and that is ignored.
                        My.Computer.FileSystem.DeleteDirectory("C:/Valnetia Technologies/mdws-temp/", FileIO.DeleteDirectoryOption.DeleteAllContents)
                    Catch ex As Exception
                    End Try
                    UnzipFile(argz)
                    curpl = argz
                    ' A load that failed (its message is shown) leaves no row to play.
                    If PlayL.Items.Count > 0 Then
                        Dim entries() = spl.Split("/")
                        ' Row 0 maps to the first part of spl.
                        MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & entries(PlayL.Items(0).Index))
                        Button1.Image = My.Resources.av_pause
                        lastplayed = PlayL.Items(0).Index
                        ControlTimer.Start()
                    End If
                ElseIf ext.EndsWith("mp3") Or ext.EndsWith(".wma") Or ext.EndsWith(".wav") _
                                Or ext.EndsWith(".mp2") Or ext.EndsWith(".mpa") Or ext.EndsWith(".mid") _
                                Or ext.EndsWith(".midi") Or ext.EndsWith(".rmi") Or ext.EndsWith(".aif") _
                                Or ext.EndsWith(".aifc") Or ext.EndsWith(".aiff") Or ext.EndsWith(".au") Or ext.EndsWith(".snd") Then
                    PlayL.Items.Clear()
                    Try
                        My.Computer.FileSystem.DeleteDirectory("C:/Valnetia Technologies/mdws-temp/", FileIO.DeleteDirectoryOption.DeleteAllContents)
                    Catch ex As Exception
                    End Try
                    ' A single file is copied under the prefix "Tr01." so it fits the naming every
                    ' other path expects.
                    My.Computer.FileSystem.CopyFile(argz, "C:/Valnetia Technologies/mdws-temp/Tr01." & IO.Path.GetFileName(argz))
                    spl = "Tr01." & IO.Path.GetFileName(argz)
                    ' Items.Add with text makes that text subitem 0 (the prefix); the title
                    ' becomes subitem 1.
                    PlayL.Items.Add("Tr01").SubItems.Add(IO.Path.GetFileName(argz))
                    ' curpl is the audio file's own path, so a later save writes an archive named
                    ' after it with ".mdws" appended by CompressDir.
                    curpl = argz
                    Dim entries() = spl.Split("/")
                    MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & entries(PlayL.Items(0).Index))
                    Button1.Image = My.Resources.av_pause
                    lastplayed = PlayL.Items(0).Index
                    ControlTimer.Start()
                End If
            Else
                CheckAssociation()
            End If
        End If
        ' opener is set by PlayOpened before Show, so a form created from open_Click skips the
        ' first-run association.
        If opener = True Then

        Else
            ' The first run starts the elevated copy and then clears FirstTime in this process
            ' too.
            If My.Settings.FirstTime = True Then
                assoc()
                My.Settings.FirstTime = False
            End If
            If IsError(lastplayed) Then
                curpl = "NONE"
            ElseIf curpl = "" Then
                curpl = "NONE"
            End If
        End If
        ' The volume slider starts from the player's own setting.
        Vol.Value = MainPlayer.settings.volume
        ' The columns take 9% (prefix) and 89% (title) of the list width.
        PlayL.Columns(0).Width = PlayL.Width * 0.09
        PlayL.Columns(1).Width = PlayL.Width * 0.89
        ' Each form starts with no replay, so ControlTimer does nothing after a track stops.
        replay = "none"
        selyn = False
        newpl = False
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A length above 4 means at least one file name is loaded, since a name is longer than its
        ' prefix alone.
        If spl.Length > 4 Then
            ' Restarting ControlTimer resumes the end-of-track handling that Button2 turns off.
            ControlTimer.Start()
            If MainPlayer.playState = WMPPlayState.wmppsPaused Or MainPlayer.playState = WMPPlayState.wmppsScanForward Or MainPlayer.playState = WMPPlayState.wmppsScanReverse Or MainPlayer.playState = WMPPlayState.wmppsStopped Or MainPlayer.playState = WMPPlayState.wmppsMediaEnded Then
                MainPlayer.Ctlcontrols.play()
                Button1.Image = My.Resources.av_pause
            ElseIf MainPlayer.playState = WMPPlayState.wmppsPlaying Then
                MainPlayer.Ctlcontrols.pause()
                Button1.Image = My.Resources.av_play
            End If
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The seek slider follows the play position in seconds; MediaChange sets its range.
        Dur.Value = MainPlayer.Ctlcontrols.currentPosition
        Select Case replay
            Case "none"
                Button9.BackgroundImage = My.Resources.r0
                ReplayToolStripMenuItem.BackgroundImage = My.Resources.r0
            Case "playlist"
                Button9.BackgroundImage = My.Resources.r2
                ReplayToolStripMenuItem.BackgroundImage = My.Resources.r2
            Case "media"
                Button9.BackgroundImage = My.Resources.r1
                ReplayToolStripMenuItem.BackgroundImage = My.Resources.r1
            Case "shuffle"
                Button9.BackgroundImage = My.Resources.r3
                ReplayToolStripMenuItem.BackgroundImage = My.Resources.r3
        End Select


        If MainPlayer.playState = WMPPlayState.wmppsPlaying Then
            ' 35 is the length of the temp folder path passed to newMedia, so the title shows the
            ' "TrNN.name" file name and the position.
            Me.Text = "GarleVik - " + MainPlayer.currentMedia.sourceURL.Substring(35) + " " + MainPlayer.Ctlcontrols.currentPositionString
        Else
            Me.Text = "GarleVik"
        End If
        ' Keeps the replay item as wide as its menu.
        ReplayToolStripMenuItem.Width = ContextMenuStrip1.Width
    End Sub

    Private Sub MainPlayer_MediaChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_MediaChangeEvent) Handles MainPlayer.MediaChange
        ' Duration in seconds becomes the slider's maximum, matching the seconds that Timer1
        ' writes.
        Dur.MaxValue = MainPlayer.currentMedia.duration
    End Sub

    Private Sub Dur_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dur.MouseDown
        ' Timer1 is paused while dragging so its position updates do not pull the slider back.
        Timer1.Stop()
    End Sub

    Private Sub Dur_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dur.MouseUp
        ' The seek happens once, on release, to the dragged value, and then tracking resumes.
        MainPlayer.Ctlcontrols.currentPosition = Dur.Value
        Timer1.Start()
    End Sub

    Private Sub Vol_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Vol.MouseUp
        ' Volume is applied only on release, not while dragging.
        MainPlayer.settings.volume = Vol.Value
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The timer stops first so this stop is not read as a track end and followed by the replay
        ' mode.
        ControlTimer.Stop()
        MainPlayer.Ctlcontrols.stop()
        Button1.Image = My.Resources.av_play
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If PlayL.Items.Count > 0 Then
            ControlTimer.Start()
            ' A second press while scanning forward goes back to normal play; a press while
            ' playing starts scanning.
            If MainPlayer.playState = WMPPlayState.wmppsScanForward Then
                MainPlayer.Ctlcontrols.play()
            ElseIf MainPlayer.playState = WMPPlayState.wmppsPlaying Then
                MainPlayer.Ctlcontrols.fastForward()
            End If
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If MainPlayer.settings.mute = True Then
            MainPlayer.settings.mute = False
        Else
            MainPlayer.settings.mute = True
        End If
    End Sub

    Private Sub newPlaylist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles newPlaylist.Click
        ' Yes builds an archive from a folder and loads it, No starts a one-file list through
        ' Button8, and Cancel does nothing.
        Select Case MsgBox("Do you have all the songs in one folder ?", MsgBoxStyle.YesNoCancel, "GarleVik")
            Case MsgBoxResult.Yes
                Dim fold As New FolderBrowserDialog
                If fold.ShowDialog() = DialogResult.OK Then
                    Dim savef As New SaveFileDialog
                    savef.Title = "Save Playlist"
                    savef.Filter = "Mediawees Playlist (*.mdws)|*.mdws"
                    If savef.ShowDialog() = DialogResult.OK Then
                        ' Reset first, so an exception inside CompressDir, which leaves compdone
                        ' alone, is not taken as a save.
                        compdone = False
                        CompressDir(fold.SelectedPath, savef.FileName, False)
                        If compdone = True Then
                            PlayL.Items.Clear()
                            newpl = False
                            spl = ""
                            Try
                                My.Computer.FileSystem.DeleteDirectory("C:/Valnetia Technologies/mdws-temp/", FileIO.DeleteDirectoryOption.DeleteAllContents)
                            Catch ex As Exception
                            End Try
                            ' Loading the archive just written puts the TrNN-named files into the
                            ' temp folder, so rows, spl and files agree.
                            UnzipFile(savef.FileName)
                            lastplayed = 0
                            curpl = savef.FileName
                            ' A folder without audio files gives an empty playlist: playback stops.
                            If PlayL.Items.Count > 0 Then
                                Dim entries() = spl.Split("/")
                                MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & entries(PlayL.Items(0).Index))
                                Button1.Image = My.Resources.av_pause
                                lastplayed = PlayL.Items(0).Index
                                ControlTimer.Start()
                            Else
                                Button2_Click(Nothing, Nothing)
                            End If
                        End If
                    End If
                End If
            Case MsgBoxResult.No
                MsgBox("Choose the first media item now, but don't forget to save your playlist when done!")
                Button8_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles open.Click
        Dim openf As New OpenFileDialog
        openf.Title = "Choose Playlist"
        openf.Filter = "Mediawees Playlist (*.mdws)|*.mdws"
        If openf.ShowDialog() = DialogResult.OK Then
            spl = ""
            PlayL.Items.Clear()
            newpl = False
            lastplayed = 0
            ' The delete is tried up to four times in a row, and every failure is ignored.
            Try
                My.Computer.FileSystem.DeleteDirectory("C:/Valnetia Technologies/mdws-temp/", FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception
                Try
                    My.Computer.FileSystem.DeleteDirectory("C:/Valnetia Technologies/mdws-temp/", FileIO.DeleteDirectoryOption.DeleteAllContents)
                Catch exc As Exception
                    Try
                        My.Computer.FileSystem.DeleteDirectory("C:/Valnetia Technologies/mdws-temp/", FileIO.DeleteDirectoryOption.DeleteAllContents)
                    Catch excep As Exception
                        Try
                            My.Computer.FileSystem.DeleteDirectory("C:/Valnetia Technologies/mdws-temp/", FileIO.DeleteDirectoryOption.DeleteAllContents)
                        Catch excepte As Exception
                        End Try
                    End Try

                End Try
            End Try
            ' A new form is loaded from the chosen archive and shown, then this one closes.
            ' PlayOpened needs at least one row in the new list, so a failed load keeps this form,
            ' stopped.
            Dim newForm As New Form1
            ' The new form's controls exist from its constructor, so it can be filled before Show.
            ' It shares this form's temp folder.
            newForm.UnzipFile(openf.FileName)
            If newForm.PlayL.Items.Count > 0 Then
                Dim entries() = newForm.spl.Split("/")
                ' The first part of the new form's spl is the file that its first row plays.
                newForm.PlayOpened(openf.FileName, entries(newForm.PlayL.Items(0).Index))
                newForm.Show()
                Me.Close()
            Else
                Button2_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prepares a form loaded by UnzipFile: it starts the given temp-folder file, points lastplayed
    ''' at row 0, which must exist, and sets opener before the form is shown.
    ''' </summary>
    Sub PlayOpened(ByVal file As String, ByVal media As String)
        curpl = file
        newpl = False
        MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & media)
        Button1.Image = My.Resources.av_pause
        lastplayed = PlayL.Items(0).Index
        ControlTimer.Start()
        opener = True
    End Sub

    Private Sub PlayL_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlayL.DoubleClick
        Dim entries() = spl.Split("/")
        ' The selected row's index picks the same position in spl, which stays in row order after
        ' reorders and removals.
        MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & entries(PlayL.SelectedItems(0).Index))
        Button1.Image = My.Resources.av_pause
        lastplayed = PlayL.SelectedItems(0).Index
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ToolStripStatusLabel1.Text = "Ready"
        ' Runs once after a load, clearing the progress left by UnzipFile.
        ToolStripProgressBar1.Value = 0
        Timer2.Stop()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' Polls the player and acts only when it is stopped: Button2 and Button10 stop this timer
    ''' before they stop the player, so their stops are left alone. The duration and position labels
    ''' refresh on every tick, and "none" leaves the player stopped.
    ''' </summary>
    Private Sub ControlTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlTimer.Tick
        If MainPlayer.playState = WMPPlayState.wmppsStopped Then
            Select Case replay
                Case "playlist"
                    Dim entries() = spl.Split("/")
                    Try
                        ' With 3 rows and lastplayed 2, 2 + 1 equals Count, so play wraps to
                        ' entries(0).
                        If (lastplayed + 1) <> PlayL.Items.Count Then
                            MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & entries(lastplayed + 1))
                            Button1.Image = My.Resources.av_pause
                            MainPlayer.Ctlcontrols.play()
                            lastplayed = lastplayed + 1
                        Else
                            MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & entries(0))
                            Button1.Image = My.Resources.av_pause
                            MainPlayer.Ctlcontrols.play()
                            lastplayed = 0
                        End If
                    Catch ex As Exception
                        MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & entries(0))
                        Button1.Image = My.Resources.av_pause
                        MainPlayer.Ctlcontrols.play()
                        lastplayed = 0
                    End Try

                Case "media"
                    Dim entries() = spl.Split("/")
                    ' Reloads the same track; lastplayed stays unchanged.
                    MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & entries(lastplayed))
                    Button1.Image = My.Resources.av_pause
                    MainPlayer.Ctlcontrols.play()
                Case "shuffle"
                    Dim entries() = spl.Split("/")
                    ' Rnd lies in [0, 1), so pick runs from 0 to Length - 1: with 4 parts and Rnd
                    ' 0.8, 3.2 truncates to 3. The same track can come up again.
                    Dim pick As Integer = Int(entries.Length * Rnd())
                    MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & entries(pick))
                    Button1.Image = My.Resources.av_pause
                    MainPlayer.Ctlcontrols.play()
                    lastplayed = pick
                Case Else
            End Select
        End If
        DurS.Text = MainPlayer.currentMedia.durationString
        PosS.Text = MainPlayer.Ctlcontrols.currentPositionString
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If PlayL.Items.Count > 0 Then
            ControlTimer.Start()
            Dim entries() = spl.Split("/")
            Try
                ' At row 0 the index -1 throws, and the catch wraps to the last part: with 5
                ' parts, lastplayed becomes 4.
                MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & entries(lastplayed - 1))
                Button1.Image = My.Resources.av_pause
                MainPlayer.Ctlcontrols.play()
                lastplayed = lastplayed - 1
            Catch ex As Exception
                MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & entries(entries.Length - 1))
                Button1.Image = My.Resources.av_pause
                MainPlayer.Ctlcontrols.play()
                lastplayed = entries.Length - 1
            End Try
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If PlayL.Items.Count > 0 Then
            ControlTimer.Start()
            Dim entries() = spl.Split("/")
            Try
                ' At the last row the index equals Length and throws, so the catch wraps to the
                ' first track.
                MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & entries(lastplayed + 1))
                Button1.Image = My.Resources.av_pause
                MainPlayer.Ctlcontrols.play()
                lastplayed = lastplayed + 1
            Catch ex As Exception
                MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & entries(0))
                Button1.Image = My.Resources.av_pause
                MainPlayer.Ctlcontrols.play()
                lastplayed = 0
            End Try
        End If
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' The cycle runs none → playlist → media → shuffle → none.
        Select Case replay
            Case "playlist"
                replay = "media"
            Case "media"
                replay = "shuffle"
            Case "shuffle"
                replay = "none"
            Case "none"
                replay = "playlist"
        End Select
    End Sub

    Private Sub PlayL_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PlayL.MouseDown
        Try
            ' GetItemAt returns Nothing off the rows; reading Index then throws, the catch
            ' swallows it and selyn stays False.
            sel = PlayL.GetItemAt(e.X, e.Y)
            If Not IsError(sel.Index) Then
                selyn = True
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub PlayL_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PlayL.MouseUp
        If selyn = True Then
            ' Moves the grabbed row to the row under the release point, renumbers every row,
            ' renames the temp files to match and rebuilds spl. A release below the last row moves
            ' it to the end.
            Dim dblLoc As Double
            dblLoc = e.Y
            ' These are the names before the move; the rename loop looks up each row's old prefix
            ' by its position here.
            Dim entries = spl.Split("/")
            Try
                ' x = 10 hits the first column wherever the release was. The target index is read
                ' before the grabbed row is removed, so with rows A B C D, dropping B on D gives A
                ' C D B, while dropping D on B gives A D B C.
                dblLoc = PlayL.GetItemAt(10, dblLoc).Index
                sel.Remove()
                PlayL.Items.Insert(dblLoc, sel)
            Catch ex As Exception
                sel.Remove()
                PlayL.Items.Insert(PlayL.Items.Count, sel)
            End Try

            ' Each row gets the prefix of its new 1-based position, e.g. the ninth row "Tr09" and
            ' the tenth "Tr10".
            For l = 1 To PlayL.Items.Count

                Dim pref As String = ""
                If l >= 10 Then
                    pref = "Tr" & l.ToString
                Else
                    pref = "Tr0" & l.ToString
                End If
                PlayL.Items(l - 1).SubItems(0).Text = pref

                Dim newName As String = PlayL.Items(l - 1).SubItems(0).Text & "." & PlayL.Items(l - 1).SubItems(1).Text
                Dim oldName As String = ""
                For f = 1 To PlayL.Items.Count
                    ' The old prefix comes from the position in the old spl of the first part with
                    ' the same title; when titles repeat, that first match serves each of them.
                    If entries(f - 1).Substring(5) = PlayL.Items(l - 1).SubItems(1).Text Then
                        Dim pre As String = ""
                        If f >= 10 Then
                            pre = "Tr" & f.ToString
                        Else
                            pre = "Tr0" & f.ToString
                        End If
                        oldName = pre & "." & PlayL.Items(l - 1).SubItems(1).Text
                        Exit For
                    End If
                Next
                ' Names keep their titles, so with distinct titles one row's new name never equals
                ' another row's old name, and the renames can run in any order.
                If oldName <> newName Then
                    My.Computer.FileSystem.RenameFile("C:/Valnetia Technologies/mdws-temp/" & oldName, newName)
                End If
            Next
            Dim joined As String = ""
            For n = 1 To PlayL.Items.Count
                ' entries has one part per row, so it is refilled in place and joined into the new
                ' spl.
                entries(n - 1) = PlayL.Items(n - 1).SubItems(0).Text & "." & PlayL.Items(n - 1).SubItems(1).Text
                joined = joined & entries(n - 1) & "/"
            Next
            spl = joined.TrimEnd("/")
            selyn = False
        End If
    End Sub

    Private Sub save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles save.Click

        If curpl <> "NONE" Then
            ' The temp folder is written back with saver, so the archive keeps the current
            ' prefixes and order.
            CompressDir("C:/Valnetia Technologies/mdws-temp/", curpl, True)
        Else
            ' With no archive path, only a list begun through Button8 is offered a save dialog.
            If newpl = True And PlayL.Items.Count > 0 Then
                Dim savef As New SaveFileDialog
                savef.Title = "Save Playlist"
                savef.Filter = "Mediawees Playlists (*.mdws)|*.mdws"
                If savef.ShowDialog() = DialogResult.OK Then
                    CompressDir("C:/Valnetia Technologies/mdws-temp/", savef.FileName, True)
                    curpl = savef.FileName
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a new one-file list: the file is copied into the emptied temp folder as "Tr01.name",
    ''' and curpl "NONE" with newpl True makes save ask for a path.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim openf As New OpenFileDialog
        openf.Title = "Choose Media"
        openf.Filter = "All Music Files (*.mp3,*.wma,*.wav,*.mp2,*.mpa,*.midi,*.mid,*.rmi,*.aif,*.aifc,*.aiff,*.au,*.snd)|*.mp3;*.wma;*.wav;*.mp2;*.mpa;*.midi;*.mid;*.rmi;*.aif;*.aifc;*.aiff;*.au;*.snd"
        If openf.ShowDialog = DialogResult.OK Then
            spl = ""
            PlayL.Items.Clear()
            lastplayed = 0
            Try
                My.Computer.FileSystem.DeleteDirectory("C:/Valnetia Technologies/mdws-temp/", FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception

            End Try
            My.Computer.FileSystem.CopyFile(openf.FileName, "C:/Valnetia Technologies/mdws-temp/Tr01." & openf.SafeFileName)
            Dim newi = New ListViewItem
            newi.SubItems.Clear()
            newi.BeginEdit()
            Dim newiname = New ListViewItem.ListViewSubItem
            newiname.Text = "Tr01"
            newi.Name = newiname.Text
            newi.SubItems.Insert(0, newiname)
            Dim newititle = New ListViewItem.ListViewSubItem
            newititle.Text = openf.SafeFileName
            newi.SubItems.Insert(1, newititle)
            PlayL.Items.Add(newi)
            curpl = "NONE"
            newpl = True
            spl = "Tr01." & openf.SafeFileName
            Dim entries() = spl.Split("/")
            MainPlayer.currentMedia = MainPlayer.newMedia("C:/Valnetia Technologies/mdws-temp/" & entries(PlayL.Items(0).Index))
            Button1.Image = My.Resources.av_pause
            lastplayed = PlayL.Items(0).Index
            ControlTimer.Start()
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim entries = spl.Split("/")
        ' Needs a loaded list, shown by a first part longer than a bare prefix.
        If entries.Length >= 1 And entries(0).Length > 2 Then
            Dim openf As New OpenFileDialog
            openf.Title = "Choose Media"
            openf.Filter = "All Music Files (*.mp3,*.wma,*.wav,*.mp2,*.mpa,*.midi,*.mid,*.rmi,*.aif,*.aifc,*.aiff,*.au,*.snd)|*.mp3;*.wma;*.wav;*.mp2;*.mpa;*.midi;*.mid;*.rmi;*.aif;*.aifc;*.aiff;*.au;*.snd"
            If openf.ShowDialog = DialogResult.OK Then
                Dim pref As String = ""
                ' The last prefix gives the next number: last "Tr08.x" gives 8, below 9, so with 8
                ' parts pref is "Tr09"; last "Tr09.x" gives "Tr10". It assumes the last number
                ' equals the number of parts.
                If Int32.Parse(entries(entries.Length - 1).Split(".")(0).Substring(2)) < 9 Then
                    pref = "Tr0" & (entries.Length + 1).ToString
                Else
                    pref = "Tr" & (entries.Length + 1).ToString
                End If
                ' The copy takes the next prefix and is appended to spl and to the list without
                ' being played.
                My.Computer.FileSystem.CopyFile(openf.FileName, "C:/Valnetia Technologies/mdws-temp/" & pref & "." & openf.SafeFileName)
                If spl = "" Then
                    spl = pref & "." & openf.SafeFileName
                Else
                    spl = spl + "/" + pref & "." & openf.SafeFileName
                End If
                Dim newi = New ListViewItem
                newi.SubItems.Clear()
                newi.BeginEdit()
                Dim newiname = New ListViewItem.ListViewSubItem
                newiname.Text = pref
                newi.Name = newiname.Text
                newi.SubItems.Insert(0, newiname)
                Dim newititle = New ListViewItem.ListViewSubItem
                newititle.Text = openf.SafeFileName
                newi.SubItems.Insert(1, newititle)
                PlayL.Items.Add(newi)
            End If
        End If
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' A list is never emptied: one row must stay after the removal.
        If PlayL.SelectedItems.Count > 0 And PlayL.Items.Count > 1 Then
            ' As in Button2_Click, the timer stops first so the stop is not read as a track end.
            ControlTimer.Stop()
            MainPlayer.Ctlcontrols.stop()
            ' The removed row's file is deleted from the temp folder.
            My.Computer.FileSystem.DeleteFile("C:/Valnetia Technologies/mdws-temp/" & PlayL.SelectedItems(0).SubItems(0).Text & "." & PlayL.SelectedItems(0).SubItems(1).Text)
            spl = ""
            ' Rows before the removed one keep their names and are copied into the new spl
            ' unchanged.
            For row = 0 To PlayL.SelectedItems(0).Index - 1
                spl &= PlayL.Items(row).SubItems(0).Text & "." & PlayL.Items(row).SubItems(1).Text & "/"
            Next

            Dim removed As Integer = PlayL.SelectedItems(0).Index
            ' lastplayed keeps to its track while later rows shift down. When its own row goes, it
            ' steps back one row (row 0 stays), so it still names a row.
            If lastplayed >= removed And lastplayed > 0 Then lastplayed -= 1
            PlayL.SelectedItems(0).Remove()

            ' Later rows move one number down, on disk and on screen: removing "Tr02.b" from a, b,
            ' c renames "Tr03.c" to "Tr02.c", and spl becomes "Tr01.a/Tr02.c".
            For row = removed To PlayL.Items.Count - 1
                Dim pref As String = ""
                If row + 1 >= 10 Then
                    pref = "Tr" & (row + 1).ToString
                Else
                    pref = "Tr0" & (row + 1).ToString
                End If
                My.Computer.FileSystem.RenameFile("C:/Valnetia Technologies/mdws-temp/" & PlayL.Items(row).SubItems(0).Text & "." & PlayL.Items(row).SubItems(1).Text, pref & "." & PlayL.Items(row).SubItems(1).Text)
                PlayL.Items(row).SubItems(0).Text = pref
                spl &= pref & "." & PlayL.Items(row).SubItems(1).Text & "/"
                Dim copied As ListViewItem = PlayL.Items(row)
                PlayL.Items(row).Remove()
                PlayL.Items.Insert(row, copied)
            Next
            ' At least one row remains, so spl ends in exactly one "/" to drop.
            spl = spl.Substring(0, spl.Length - 1)
        End If
    End Sub

    Private Sub MinimizeToSystemTrayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeToSystemTrayToolStripMenuItem.Click
        ' The window hides and the tray icon becomes the way back; double-clicking it or its Show
        ' item restores the window.
        Sys.Visible = True
        Me.Hide()
    End Sub

    Private Sub Sys_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sys.DoubleClick
        Me.Show()
        Sys.Visible = False
    End Sub

    Private Sub ShowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowToolStripMenuItem.Click
        Me.Show()
        Sys.Visible = False
    End Sub

    Private Sub PlayPauseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayPauseToolStripMenuItem.Click
        Button1_Click(Nothing, Nothing)
    End Sub

    Private Sub StopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopToolStripMenuItem.Click
        Button2_Click(Nothing, Nothing)
    End Sub

    Private Sub PreviousToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousToolStripMenuItem.Click
        Button3_Click(Nothing, Nothing)
    End Sub

    Private Sub NextToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextToolStripMenuItem.Click
        Button6_Click(Nothing, Nothing)
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        About.Show()
    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        Try
            Dim client As New WebClient
            ' The downloaded text is shown as it is; any failure, such as no network, gives the
            ' fixed message instead.
            Dim download As String = client.DownloadString("http://updates.example/mdws.srbupdate")
            MsgBox(download, , "Mediawees Updater")
        Catch ex As Exception
            MsgBox("Error retrieving update information, check you internet connection and try again.", , "Mediawees Updater")
        End Try

    End Sub

    Private Sub QuitMediaweesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitMediaweesToolStripMenuItem.Click
        ' The icon is taken down first: under Mono a tray icon still shown at End stops the exit.
        Sys.Visible = False
        End
    End Sub

    Private Sub ReplayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplayToolStripMenuItem.Click
        ' Cycles the mode like Button9 and keeps the menu open so the new icon shows.
        Button9_Click(Nothing, Nothing)
        ContextMenuStrip1.Visible = True
    End Sub

    Private Sub ReplayToolStripMenuItem_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplayToolStripMenuItem.MouseHover
        ' The text appears only while hovering, naming the current mode; MouseLeave clears it
        ' again so only the icon shows.
        Select Case replay
            Case "none"
                ReplayToolStripMenuItem.Text = "Doesn't Replay"
            Case "playlist"
                ReplayToolStripMenuItem.Text = "Replays Playlist"
            Case "media"
                ReplayToolStripMenuItem.Text = "Replays One Item"
            Case "shuffle"
                ReplayToolStripMenuItem.Text = "Shuffles Playlist"
        End Select
    End Sub

    Private Sub ReplayToolStripMenuItem_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplayToolStripMenuItem.MouseLeave
        ReplayToolStripMenuItem.Text = ""
    End Sub

End Class
