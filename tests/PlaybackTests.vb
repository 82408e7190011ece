''' <summary>
''' Playback and the position and volume controls, driven through the main form.
''' </summary>
Public Class PlaybackTests

    ''' <summary>
    ''' Plays waits up to 3 seconds for the Playing state and a window title beginning with the
    ''' given name. Titles carry the length, as "01 Alpha (0:03)".
    ''' </summary>
    <Fact>
    Public Sub ButtonsAndCtrlKeysPlayPauseStopAndStepWithWrapping()
        NewHome()
        Dim F As frmMain = StartMain()
        Try
            Dim P As WMPLib.WindowsMediaPlayer = GetMember(F, "Player")
            Dim Plays = Function(Title As String) WaitFor(Function() P.playState = WMPLib.WMPPlayState.wmppsPlaying AndAlso F.Text.StartsWith(Title), 3)
            F.cmdPlay.PerformClick()
            Assert.True(Plays("01 Alpha (0:03)"))
            F.cmdPause.PerformClick()
            ' While paused, the time label blinks: it must be seen blank once and then showing
            ' "0:00".
            Assert.True(WaitFor(Function() F.lblTimer.Text = "", 3), "the time label does not blink while paused")
            Assert.True(WaitFor(Function() F.lblTimer.Text = "0:00", 3))
            Assert.Equal(WMPLib.WMPPlayState.wmppsPaused, P.playState)
            F.cmdPause.PerformClick()
            Assert.True(Plays("01 Alpha"))
            ' Play on a paused track resumes it, whichever row is selected.
            F.cmdPause.PerformClick()
            ' Selecting row 1 while paused does not change what Play does: it resumes 01 Alpha,
            ' and CurrentFile stays on that file.
            ClickRow(F.ListTracksNew, 1)
            F.cmdPlay.PerformClick()
            Assert.True(Plays("01 Alpha"))
            Assert.Equal("01 Alpha.wav", IO.Path.GetFileName(GetMember(F, "CurrentFile")))
            F.cmdStop.PerformClick()
            Assert.True(WaitFor(Function() P.playState = WMPLib.WMPPlayState.wmppsStopped AndAlso Not F.lblTimer.Visible, 3))
            F.cmdNext.PerformClick()
            Assert.True(Plays("02 Beta"))
            F.cmdPrev.PerformClick()
            Assert.True(Plays("01 Alpha"))
            ' Prev on the first of three tracks wraps to 03 Gamma, and Next on the last wraps back
            ' to 01 Alpha.
            F.cmdPrev.PerformClick()
            Assert.True(Plays("03 Gamma"))
            F.cmdNext.PerformClick()
            Assert.True(Plays("01 Alpha"))
            ' Ctrl+Left and Ctrl+Right step like Prev and Next, Ctrl+P toggles pause and Ctrl+S
            ' stops.
            PressCtrl(F, Keys.Left)
            Assert.True(Plays("03 Gamma"))
            PressCtrl(F, Keys.Right)
            Assert.True(Plays("01 Alpha"))
            PressCtrl(F, Keys.P)
            Assert.True(WaitFor(Function() P.playState = WMPLib.WMPPlayState.wmppsPaused, 3))
            PressCtrl(F, Keys.P)
            Assert.True(Plays("01 Alpha"))
            PressCtrl(F, Keys.S)
            Assert.True(WaitFor(Function() P.playState = WMPLib.WMPPlayState.wmppsStopped, 3))
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' Starting at 02 Beta, the end of the track moves on, the unplayable 02 Broken.wav is skipped,
    ''' and 03 Gamma plays. Repeat then plays Gamma once more. Play/Pause from row 0 plays 01 Alpha,
    ''' then selects row 1 without starting it, and the player ends stopped.
    ''' </summary>
    <Fact>
    Public Sub EndOfTrackMovesOnSkipsUnplayableFilesRepeatsAndPausesAfter()
        Dim Home As String = NewHome()
        ' The text file sorts between 02 Beta.wav and 03 Gamma.wav, so it comes up right after
        ' Beta.
        IO.File.WriteAllText(MusicFile(Home, "02 Broken.wav"), "not audio")
        Dim F As frmMain = StartMain()
        Try
            Dim P As WMPLib.WindowsMediaPlayer = GetMember(F, "Player")
            Dim Started As New List(Of String), Titles As New List(Of String)
            ' Started records the file each time playback enters Playing. Titles records every
            ' window title, where the "Cannot play this media file" message for the skipped file
            ' appears.
            AddHandler P.PlayStateChange, Sub(S) If S = WMPLib.WMPPlayState.wmppsPlaying Then Started.Add(IO.Path.GetFileName(P.URL))
            AddHandler F.TextChanged, Sub() Titles.Add(F.Text)
            ClickRow(F.ListTracksNew, 1)
            ' The double-click is raised at row 1's height, as a real double-click on that row
            ' would be.
            Raise(F.ListTracksNew, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, RowPoint(F.ListTracksNew, 1).Y, 0))
            Assert.True(WaitFor(Function() Started.Count = 2, 8))
            F.chkRepeat.Checked = True
            Assert.True(WaitFor(Function() Started.Count = 3, 8))
            F.chkRepeat.Checked = False
            F.cmdStop.PerformClick()
            F.ListTracksNew.FocusRow(F.ListTracksNew.Items(0), True)
            F.cmdPlayPause.PerformClick()
            Assert.True(WaitFor(Function() Started.Count = 4 AndAlso F.ListTracksNew.SelectedItems(0) Is F.ListTracksNew.Items(1), 8))
            ' The second of waiting shows that nothing starts after 01 Alpha once its row moves
            ' on.
            Pump(1000)
            Assert.Equal({"02 Beta.wav", "03 Gamma.wav", "03 Gamma.wav", "01 Alpha.wav"}, Started)
            Assert.Equal(WMPLib.WMPPlayState.wmppsStopped, P.playState)
            Assert.Contains("Cannot play this media file", Titles)
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' The track is 40 seconds long. A click at a quarter of the bar seeks to 40/4 = 10, showing
    ''' "0:10". Clicking the label switches to the time left, 40 − 10 = 30, shown as "0:30". A
    ''' left-button drag to three quarters seeks to 30, leaving "0:10". A move with no button only
    ''' previews half, "0:20", in lblNewPos.
    ''' </summary>
    <Fact>
    Public Sub TimeLabelSeekBarAndVolumeBar()
        Dim Home As String = NewHome("VolPercent=30", {"Long.wav|A|Long|B|1"})
        MakeTrack(MusicFile(Home, "Long.wav"), "A", "Long", "B", 1, 40)
        Dim F As frmMain = StartMain()
        Try
            Dim P As WMPLib.WindowsMediaPlayer = GetMember(F, "Player")
            F.cmdPlay.PerformClick()
            Assert.True(WaitFor(Function() P.playState = WMPLib.WMPPlayState.wmppsPlaying, 3))
            ' VolPercent=30 from the settings becomes the player's volume at start.
            Assert.Equal(30, P.settings.volume)
            F.cmdPause.PerformClick()
            Dim W As Integer = F.picProgBack.ClientSize.Width
            Raise(F.picProgBack, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, W \ 4, 5, 0))
            Assert.True(WaitFor(Function() F.lblTimer.Text = "0:10", 3))
            Raise(F.lblTimer, "OnClick", EventArgs.Empty)
            Assert.True(WaitFor(Function() F.lblTimer.Text = "0:30", 3))
            Raise(F.picProgBack, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, W * 3 \ 4, 5, 0))
            Assert.True(WaitFor(Function() F.lblTimer.Text = "0:10", 3))
            Raise(F.picProgBack, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, W \ 2, 5, 0))
            Assert.Equal("0:20", F.lblNewPos.Text)
            ' The click is 6/10 of the way down the volume bar, so the volume is measured from the
            ' bottom: about 40, with 38 to 42 allowing for pixel rounding.
            Raise(F.PicVol, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, F.PicVol.ClientSize.Height * 6 \ 10, 0))
            Assert.InRange(P.settings.volume, 38, 42)
            Assert.Equal(P.settings.volume, F.VolPercent)
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' After a command-line run that quits at the end of its track, settings.ini holds ShowPL and
    ''' the restored VolPercent=30, so the settings are written on that quit.
    ''' </summary>
    <Fact>
    Public Sub VolumeIsKeptOverAQuit()
        Dim Home As String = NewHome("VolPercent=30", {"Short.wav|A|Short|B|1"})
        Dim Child As Process = StartTests.StartProgram(Home, "--exit """ & MusicFile(Home, "Short.wav") & """")
        Assert.True(Child.WaitForExit(30000), "the player did not quit after its track")
        Dim Saved As String = IO.File.ReadAllText(IO.Path.Combine(DataFolder(Home), "settings.ini"))
        Assert.Contains("ShowPL=", Saved)
        Assert.Contains("VolPercent=30", Saved)
    End Sub

End Class

''' <summary>
''' Raises a control's protected On... event as a click, drag or key press on it would.
''' </summary>
