Imports WMPLib

Public Class PlaybackTests

    ''' <summary>
    ''' Starts the form and builds a three-track playlist from a.wav, b.wav and c.wav, each the
    ''' given number of seconds long, through the same dialogs a user answers. The first track is
    ''' already playing when this returns.
    ''' </summary>
    Private Shared Function Loaded(ByVal ui As Ui, Optional ByVal seconds As Double = 1) As GarleVik.Form1
        ui.Start()
        For Each name In {"a.wav", "b.wav", "c.wav"}
            ui.Wav(name, seconds)
        Next
        PlaylistTests.NewPlaylist(ui)
        Return ui.Form
    End Function

    <Fact>
    Public Sub PlayPauseStopFForwardAndMuteDriveThePlayer()
        Using ui As New Ui
            Dim f = Loaded(ui, 30)
            Dim player = f.MainPlayer
            ' The new playlist is already playing, so the first click of Button1 pauses and the
            ' second plays again.
            f.Button1.PerformClick()
            Assert.Equal(WMPPlayState.wmppsPaused, player.playState)
            f.Button1.PerformClick()
            Assert.Equal(WMPPlayState.wmppsPlaying, player.playState)
            ' Button4 toggles between scanning forward and playing, and Button5 toggles mute.
            f.Button4.PerformClick()
            Assert.Equal(WMPPlayState.wmppsScanForward, player.playState)
            f.Button4.PerformClick()
            Assert.Equal(WMPPlayState.wmppsPlaying, player.playState)
            f.Button5.PerformClick()
            Assert.True(player.settings.mute)
            f.Button5.PerformClick()
            Assert.False(player.settings.mute)
            ' Stop also turns ControlTimer off, and Button1 then plays again from the stopped
            ' state.
            f.Button2.PerformClick()
            Assert.Equal(WMPPlayState.wmppsStopped, player.playState)
            Assert.False(f.ControlTimer.Enabled)
            f.Button1.PerformClick()
            Assert.Equal(WMPPlayState.wmppsPlaying, player.playState)
        End Using
    End Sub

    <Fact>
    Public Sub PreviousAndNextWrapAtTheEndsAndADoubleClickPlaysTheRow()
        Using ui As New Ui
            Dim f = Loaded(ui, 30)
            ' Previous from the first row wraps to the last, and Next from the last wraps to the
            ' first.
            f.Button3.PerformClick()
            Assert.Equal("Tr03.c.wav", ui.Playing)
            f.Button6.PerformClick()
            Assert.Equal("Tr01.a.wav", ui.Playing)
            f.Button6.PerformClick()
            Assert.Equal("Tr02.b.wav", ui.Playing)
            f.Button3.PerformClick()
            Assert.Equal("Tr01.a.wav", ui.Playing)
            f.PlayL.Items(2).Selected = True
            ' OnDoubleClick is protected, so it is called through reflection to imitate a
            ' double-click on the selected third row.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.PlayL, {EventArgs.Empty})
            Assert.Equal("Tr03.c.wav", ui.Playing)
            Assert.Equal(WMPPlayState.wmppsPlaying, f.MainPlayer.playState)
        End Using
    End Sub

    <Fact>
    Public Sub SeekAndVolumeFollowTheSliders()
        Using ui As New Ui
            Dim f = Loaded(ui, 10)
            ' With a 10-second track, Dur's MaxValue is 10, so a press at half its width means 5.
            ' Timer1 is off while the button is held and back on after the release, which seeks to
            ' the slider's value.
            Ui.Mouse(f.Dur, "OnMouseDown", f.Dur.Width \ 2, 5)
            Assert.False(f.Timer1.Enabled)
            Ui.Mouse(f.Dur, "OnMouseUp", f.Dur.Width \ 2, 5)
            Assert.True(f.Timer1.Enabled)
            Assert.Equal(5, f.Dur.Value)
            ' The range allows for the clock running between the seek and the check.
            Assert.InRange(f.MainPlayer.Ctlcontrols.currentPosition, 5, 5.5)
            ' A release 5 pixels above Vol's bottom edge must give a value from 0 to 10, and that
            ' value must become the player's volume.
            Ui.Mouse(f.Vol, "OnMouseUp", 5, f.Vol.Height - 5)
            Assert.InRange(f.Vol.Value, 0, 10)
            Assert.Equal(f.Vol.Value, f.MainPlayer.settings.volume)
        End Using
    End Sub

    ''' <summary>
    ''' Seeks a 1-second track to 0.95 s and pumps messages for 300 ms, so the clock passes the
    ''' duration and the form's timer sees the track end.
    ''' </summary>
    Private Shared Sub EndTrack(ByVal f As GarleVik.Form1)
        f.MainPlayer.Ctlcontrols.currentPosition = 0.95
        Ui.Pump(300)
    End Sub

    <Fact>
    Public Sub AtATracksEndTheReplayModeChoosesWhatPlays()
        Using ui As New Ui
            Dim f = Loaded(ui)
            Dim player = f.MainPlayer
            ' Each Button9 press moves the replay mode on. After one press, a track end plays the
            ' next row, wrapping from the last to the first. After two, the same track plays
            ' again. After three, a random row plays each time. After four, playback stops.
            f.Button9.PerformClick()
            EndTrack(f)
            Assert.Equal("Tr02.b.wav", ui.Playing)
            f.Button6.PerformClick()
            EndTrack(f)
            Assert.Equal("Tr01.a.wav", ui.Playing)
            Assert.Equal(WMPPlayState.wmppsPlaying, player.playState)
            f.Button9.PerformClick()
            EndTrack(f)
            Assert.Equal("Tr01.a.wav", ui.Playing)
            Assert.Equal(WMPPlayState.wmppsPlaying, player.playState)
            f.Button9.PerformClick()
            Dim seen As New HashSet(Of String)
            For i = 1 To 12
                EndTrack(f)
                Assert.Equal(WMPPlayState.wmppsPlaying, player.playState)
                seen.Add(ui.Playing)
            Next
            ' The twelve picks must all be rows of the list and must not all be the same.
            Assert.True(seen.IsSubsetOf(ui.Rows()) And seen.Count > 1)
            f.Button9.PerformClick()
            EndTrack(f)
            Assert.Equal(WMPPlayState.wmppsStopped, player.playState)
        End Using
    End Sub

    <Fact>
    Public Sub TitleLabelsAndSliderShowTheTrackAndPosition()
        Using ui As New Ui
            Dim f = Loaded(ui, 75)
            ' 61 s shows as 01:01 (61 \ 60 = 1, 61 Mod 60 = 1) and the 75 s duration as 01:15. The
            ' slider counts whole seconds, so its maximum is 75.
            f.MainPlayer.Ctlcontrols.currentPosition = 61
            Ui.Pump(250)
            Assert.Equal("GarleVik - Tr01.a.wav 01:01", f.Text)
            Assert.Equal("01:01", f.PosS.Text)
            Assert.Equal("01:15", f.DurS.Text)
            Assert.Equal(75, f.Dur.MaxValue)
            Assert.Equal(61, f.Dur.Value)
            ' While paused, the title drops the track and position.
            f.Button1.PerformClick()
            Ui.Pump(250)
            Assert.Equal("GarleVik", f.Text)
        End Using
    End Sub
End Class
