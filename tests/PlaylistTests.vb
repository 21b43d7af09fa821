Imports Ionic.Zip

Public Class PlaylistTests

    ''' <summary>New Playlist → Yes → folder → file name, as a user makes a playlist.</summary>
    Friend Shared Function NewPlaylist(ByVal ui As Ui, ByVal ParamArray names As String()) As String
        ' The named wav files are made first. The answers are then queued in the order the dialogs
        ' come, before the click that opens them, and the path of list.mdws is returned.
        For Each name In names
            ui.Wav(name)
        Next
        Dim list = Path.Combine(ui.Folder, "list.mdws")
        ui.AnswerMessage(DialogResult.Yes)
        ui.AnswerFolder(Path.Combine(ui.Folder, "music"))
        ui.AnswerFile(list)
        ui.Form.newPlaylist.PerformClick()
        Return list
    End Function

    ''' <summary>
    ''' Lists the archive's entry names in stored order, for comparing with the rows.
    ''' </summary>
    Private Shared Function Entries(ByVal list As String) As String()
        Using zip = ZipFile.Read(list)
            Return zip.Entries.Select(Function(e) e.FileName).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub NewPlaylistFromAFolderNumbersTheFilesInNameOrderAndPlaysTheFirst()
        Using ui As New Ui
            ui.Start()
            ' c.WAV goes into the music folder and notes.txt beside it, so the folder holds a file
            ' with an upper-case extension and a file that is not audio.
            File.WriteAllText(Path.Combine(ui.Wav("c.WAV", folderName:="music"), "..", "notes.txt"), "not audio")
            Dim list = NewPlaylist(ui, "b.wav", "a.wav")
            ' a and b are made after c, yet the numbering follows name order. The upper-case
            ' extension is kept and the text file is left out.
            Dim expected = {"Tr01.a.wav", "Tr02.b.wav", "Tr03.c.WAV"}
            Assert.Equal(expected, Entries(list))
            Assert.Equal(expected, ui.Rows())
            Assert.Equal(expected, ui.TempFiles())
            Assert.Equal("Tr01.a.wav", ui.Playing)
            ' The progress bar ends at the song count. After about three seconds, the status
            ' returns to Ready and the bar to 0.
            Assert.Equal("Finished opening playlist with 3 songs", ui.Form.ToolStripStatusLabel1.Text)
            Assert.Equal(3, ui.Form.ToolStripProgressBar1.Value)
            Ui.Pump(3200)
            Assert.Equal("Ready", ui.Form.ToolStripStatusLabel1.Text)
            Assert.Equal(0, ui.Form.ToolStripProgressBar1.Value)
        End Using
    End Sub

    <Fact>
    Public Sub NewPlaylistFromAFolderWithoutAudioListsAndPlaysNothing()
        Using ui As New Ui
            ui.Start()
            ' A folder holding only a text file still gives the finished message, with 0 songs and
            ' an empty list.
            File.WriteAllText(Path.Combine(ui.Folder, "notes.txt"), "not audio")
            ui.AnswerMessage(DialogResult.Yes)
            ui.AnswerFolder(ui.Folder)
            ui.AnswerFile(Path.Combine(ui.Folder, "list.mdws"))
            ui.Form.newPlaylist.PerformClick()
            Assert.Equal(0, ui.Form.PlayL.Items.Count)
            Assert.Equal("Finished opening playlist with 0 songs", ui.Form.ToolStripStatusLabel1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NewPlaylistFromAFolderOfAHundredFilesWritesNothing()
        Using ui As New Ui
            ui.Start()
            ' A hundred tiny files are already too many: the message refuses them, no playlist
            ' file is written and nothing is listed.
            For i = 1 To 100
                ui.Wav(i & ".wav", 0.01)
            Next
            Dim list = Path.Combine(ui.Folder, "list.mdws")
            ui.AnswerMessage(DialogResult.Yes)
            ui.AnswerFolder(Path.Combine(ui.Folder, "music"))
            ui.AnswerFile(list)
            ' The second queued answer, OK, dismisses the refusal message.
            ui.AnswerMessage(DialogResult.OK)
            ui.Form.newPlaylist.PerformClick()
            Assert.Equal("The number of songs  must be less than 100 songs", ui.Messages.Last())
            Assert.False(File.Exists(list))
            Assert.Equal(0, ui.Form.PlayL.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub OpenMediaStartsAnUnsavedOneTrackPlaylistThatSaveAsksANameFor()
        Using ui As New Ui
            ui.Start()
            ' Open Media (Button8) takes one file as an unsaved one-track playlist, so Save then
            ' asks for a file name, answered here with one.mdws.
            ui.AnswerFile(ui.Wav("song.wav"))
            ui.Form.Button8.PerformClick()
            Assert.Equal({"Tr01.song.wav"}, ui.Rows())
            Assert.Equal("Tr01.song.wav", ui.Playing)
            Dim list = Path.Combine(ui.Folder, "one.mdws")
            ui.AnswerFile(list)
            ui.Form.save.PerformClick()
            Assert.Equal({"Tr01.song.wav"}, Entries(list))
        End Using
    End Sub

    <Fact>
    Public Sub NewPlaylistOneByOneLeadsToOpenMedia()
        Using ui As New Ui
            ui.Start()
            ' No chooses one by one: OK dismisses the reminder, then the file dialog picks the
            ' first track.
            ui.AnswerMessage(DialogResult.No)
            ui.AnswerMessage(DialogResult.OK)
            ui.AnswerFile(ui.Wav("song.wav"))
            ui.Form.newPlaylist.PerformClick()
            Assert.Equal("Choose the first media item now, but don't forget to save your playlist when done!", ui.Messages.Last())
            Assert.Equal({"Tr01.song.wav"}, ui.Rows())
            Assert.Equal("Tr01.song.wav", ui.Playing)
        End Using
    End Sub

    <Fact>
    Public Sub AddMediaCopiesTheFileInAsTheNextNumber()
        Using ui As New Ui
            ui.Start()
            NewPlaylist(ui, "a.wav", "b.wav")
            ' Add Media (Button7) copies a file from another folder into the list under the next
            ' number, Tr03, after the two existing rows.
            ui.AnswerFile(ui.Wav("d.wav", folderName:="more"))
            ui.Form.Button7.PerformClick()
            Assert.Equal({"Tr01.a.wav", "Tr02.b.wav", "Tr03.d.wav"}, ui.Rows())
            Assert.Equal(ui.Rows(), ui.TempFiles())
        End Using
    End Sub

    <Fact>
    Public Sub AddMediaNeedsALoadedPlaylist()
        Using ui As New Ui
            ' Without a loaded playlist, Add Media opens no further form, so only the main form
            ' stays open.
            ui.Start().Button7.PerformClick()
            Ui.Pump(300)
            Assert.Equal(1, Application.OpenForms.Count)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveMediaDeletesTheRowAndRenumbersTheLaterOnes()
        Using ui As New Ui
            ui.Start()
            NewPlaylist(ui, "a.wav", "b.wav", "c.wav", "d.wav")
            ' One Button9 press sets the mode that moves on to the next row, and two Nexts then
            ' play Tr03.c.wav.
            ui.Form.Button9.PerformClick()
            ui.Form.Button6.PerformClick()
            ui.Form.Button6.PerformClick()
            ' Removing the second row (Tr02.b.wav) renames c and d down to Tr02 and Tr03, both in
            ' the list and on disk, and stops the player.
            ui.Form.PlayL.Items(1).Selected = True
            ui.Form.Button10.PerformClick()
            Dim expected = {"Tr01.a.wav", "Tr02.c.wav", "Tr03.d.wav"}
            Assert.Equal(expected, ui.Rows())
            Assert.Equal(expected, ui.TempFiles())
            ' In the playlist replay mode the removal's stop is no track end: nothing starts.
            Ui.Pump(200)
            Assert.Equal(WMPLib.WMPPlayState.wmppsStopped, ui.Form.MainPlayer.playState)
            ' Next plays d, the row after the one that was playing, under its new number.
            ui.Form.Button6.PerformClick()
            Assert.Equal("Tr03.d.wav", ui.Playing)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveMediaKeepsTheLastRow()
        Using ui As New Ui
            ui.Start()
            NewPlaylist(ui, "a.wav")
            ' The only row is not removed, and its file stays in the temp folder.
            ui.Form.PlayL.Items(0).Selected = True
            ui.Form.Button10.PerformClick()
            Assert.Equal({"Tr01.a.wav"}, ui.TempFiles())
        End Using
    End Sub

    <Fact>
    Public Sub DragMovesTheRowAndRenamesTheFilesToTheNewOrder()
        Using ui As New Ui
            ui.Start()
            NewPlaylist(ui, "a.wav", "b.wav", "c.wav")
            Dim list = ui.Form.PlayL
            ' Pressing on the last row and releasing over the first moves c to the top. The others
            ' shift down and each file is renamed to its new position.
            Dim last = list.Items(2).Bounds, first = list.Items(0).Bounds
            Ui.Mouse(list, "OnMouseDown", last.X + 10, last.Y + 2)
            Ui.Mouse(list, "OnMouseUp", last.X + 10, first.Y + 2)
            Dim expected = {"Tr01.c.wav", "Tr02.a.wav", "Tr03.b.wav"}
            Assert.Equal(expected, ui.Rows())
            Assert.Equal(expected, ui.TempFiles())
            ' The playing position stays on the first row, so Next plays the second, now
            ' Tr02.a.wav.
            ui.Form.Button6.PerformClick()
            Assert.Equal("Tr02.a.wav", ui.Playing)
        End Using
    End Sub

    <Fact>
    Public Sub DropBelowTheLastRowMovesTheRowToTheEnd()
        Using ui As New Ui
            ui.Start()
            NewPlaylist(ui, "a.wav", "b.wav", "c.wav")
            Dim list = ui.Form.PlayL
            Dim first = list.Items(0).Bounds
            Ui.Mouse(list, "OnMouseDown", first.X + 10, first.Y + 2)
            ' Releasing in the empty space under the last row moves the dragged first row to the
            ' end.
            Ui.Mouse(list, "OnMouseUp", first.X + 10, list.Height - 5)
            Dim expected = {"Tr01.b.wav", "Tr02.c.wav", "Tr03.a.wav"}
            Assert.Equal(expected, ui.Rows())
            Assert.Equal(expected, ui.TempFiles())
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheCurrentMembersAndOrderBack()
        Using ui As New Ui
            ui.Start()
            Dim list = NewPlaylist(ui, "a.wav", "b.wav", "c.wav")
            ui.Form.PlayL.Items(0).Selected = True
            ' After a is removed, Save writes b and c under their new numbers to the same file.
            ui.Form.Button10.PerformClick()
            ui.Form.save.PerformClick()
            Assert.Equal({"Tr01.b.wav", "Tr02.c.wav"}, Entries(list))
        End Using
    End Sub

    <Fact>
    Public Sub OpenPlaylistShowsItInANewWindowAndClosesTheOld()
        Using ui As New Ui
            Dim old = ui.Start()
            Dim list = NewPlaylist(ui, "a.wav", "b.wav")
            Dim bad = Path.Combine(ui.Folder, "bad.mdws")
            ' A file that is not a zip makes Open report a message starting with "Error : ", and
            ' the old window stays visible.
            File.WriteAllText(bad, "not an archive")
            ui.AnswerFile(bad)
            ui.AnswerMessage(DialogResult.OK)
            old.open.PerformClick()
            Assert.StartsWith("Error : ", ui.Messages.Last())
            Assert.True(old.Visible)
            ui.AnswerFile(list)
            old.open.PerformClick()
            Ui.Pump(200)
            ' Opening a good list shows a new form and disposes the old one, so the helper's form
            ' is looked up again.
            ui.Form = Application.OpenForms.OfType(Of GarleVik.Form1).Single()
            Assert.NotSame(old, ui.Form)
            Assert.True(old.IsDisposed)
            Assert.True(ui.Form.Visible)
            Assert.Equal({"Tr01.a.wav", "Tr02.b.wav"}, ui.Rows())
            Assert.Equal("Tr01.a.wav", ui.Playing)
        End Using
    End Sub
End Class
