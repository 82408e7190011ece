''' <summary>
''' The command line, the mini bar, Settings, the tray icon, the About box and quitting. What
''' ends the program runs in a child process.
''' </summary>
Public Class AppTests

    ''' <summary>
    ''' Runs the player from its command line in child processes and times each run until it ends.
    ''' It then checks that --help prints its usage and leaves the saved playlist, ratings and cache
    ''' untouched.
    ''' </summary>
    <Fact>
    Public Sub CommandLinePlaysItsFilesAndEndsByItself()
        Dim Home As String = NewHome()
        ' Both are three-second tracks in the home's music folder, so a run that plays them both
        ' cannot end in under six seconds.
        Dim A As String = MusicFile(Home, "01 Alpha.wav"), B As String = MusicFile(Home, "02 Beta.wav")
        ' Two three-second tracks, then an M3U (CRLF lines, one entry relative to its folder) of two.
        Assert.InRange(SecondsToEnd(Home, "--exit """ & A & """ """ & B & """"), 6, 30)
        Dim M3U As String = MusicFile(Home, "Two.m3u")
        ' The middle entry has no folder, so it can only be found against the M3U's own folder;
        ' the list is Gamma then Alpha, again six seconds.
        IO.File.WriteAllText(M3U, "#EXTM3U" & vbCrLf & "03 Gamma.wav" & vbCrLf & A & vbCrLf)
        Assert.InRange(SecondsToEnd(Home, "--exit """ & M3U & """"), 6, 30)
        Assert.Contains("--exit command line option used", IO.File.ReadAllText(IO.Path.Combine(DataFolder(Home), "log.txt")))
        ' A start offset alone ends the run: one second from 20 s, long before the track ends.
        MakeTrack(MusicFile(Home, "Long.wav"), "A", "Long", "B", 1, 30)
        ' Starting 20 s in and playing 1 s takes at least a second; the upper bound of eight
        ' allows for start-up yet stays below the ten seconds left in the track.
        Assert.InRange(SecondsToEnd(Home, "--start=20 --duration=1 """ & MusicFile(Home, "Long.wav") & """"), 1, 8)
        ' --help leaves a playlist with a track and a rating, and the cache, as they were.
        ListTests.WritePlaylists(Home, "Evening", "01 Alpha.wav")
        ' Index 0 is Playlist.xml and index 1 the cache, the order the two writes below rely on.
        Dim Files As String() = {"Playlist.xml", "yPlay2Cache.xml"}.Select(Function(N) IO.Path.Combine(DataFolder(Home), N)).ToArray
        ' Puts a rating of 7 for 01 Alpha.wav into the Ratings element that WritePlaylists leaves
        ' empty, so the comparison below covers ratings too.
        IO.File.WriteAllText(Files(0), IO.File.ReadAllText(Files(0)).Replace("<Ratings>", "<Ratings><Rating><Score>7</Score><Filename>01 Alpha.wav</Filename></Rating>"))
        IO.File.WriteAllText(Files(1), "<YPLAYCACHE><ITEM><Filename><![CDATA[" & A & "]]></Filename><Duration>3</Duration></ITEM></YPLAYCACHE>")
        Dim Saved As String() = Files.Select(AddressOf IO.File.ReadAllText).ToArray
        ' The HelpAnswered step runs in the child, writing the message box's text to the
        ' redirected output before clicking OK.
        Dim Help As Process = StartDriver(Home, "HelpAnswered", "--help")
        Assert.True(EndsBy(Help, 20), "--help did not end")
        Assert.StartsWith("Usage: 'yPlay2 <file1.mp3>", Help.StandardOutput.ReadToEnd)
        ' Whole file contents before and after must match exactly.
        Assert.Equal(Saved, Files.Select(AddressOf IO.File.ReadAllText).ToArray)
    End Sub

    ''' <summary>
    ''' Wall-clock seconds from launch to exit, start-up included; a run still alive after 30 s is
    ''' killed by EndsBy and fails with its arguments in the message.
    ''' </summary>
    Private Shared Function SecondsToEnd(Home As String, Arguments As String) As Double
        Dim Clock As Stopwatch = Stopwatch.StartNew
        Assert.True(EndsBy(StartTests.StartProgram(Home, Arguments), 30), Arguments & " did not end by itself")
        Return Clock.Elapsed.TotalSeconds
    End Function

    ''' <summary>
    ''' Drives the mini bar through its picture buttons, Ctrl shortcuts, volume bar, docking at the
    ''' screen edge and the button back to the full window, inside this test process.
    ''' </summary>
    <Fact>
    Public Sub MiniBarDrivesThePlayerAndRestores()
        ' This setting places the mini bar, which the Left check below expects at 300.
        NewHome("YP2MINILEFT=300")
        Dim F As frmMain = StartMain()
        Try
            Dim Mini As frmMini = GetMember(F, "Mini")
            Dim P As WMPLib.WindowsMediaPlayer = GetMember(F, "Player")
            F.cmdPlay.PerformClick()
            F.cmdMinimise.PerformClick()
            Assert.True(Mini.Visible AndAlso Not F.Visible)
            Assert.Equal(300, Mini.Left)
            ' The track label holds the name without extension and the duration; the time pattern
            ' matches 0:00 to 0:09, so playback has begun.
            Assert.True(WaitFor(Function() Mini.lblTrack.Text = "01 Alpha (0:03)" AndAlso Mini.lblTime.Text Like "0:0#"))
            Raise(Mini.imgNext, "OnClick", EventArgs.Empty)
            Assert.True(WaitFor(Function() Mini.lblTrack.Text.StartsWith("02 Beta"), 1))
            Raise(Mini.imgPrev, "OnClick", EventArgs.Empty)
            Assert.True(WaitFor(Function() Mini.lblTrack.Text.StartsWith("01 Alpha"), 1))
            Raise(Mini.imgPause, "OnClick", EventArgs.Empty)
            Assert.True(WaitFor(Function() P.playState = WMPLib.WMPPlayState.wmppsPaused, 1))
            Raise(Mini.imgPlay, "OnClick", EventArgs.Empty)
            Assert.True(WaitFor(Function() P.playState = WMPLib.WMPPlayState.wmppsPlaying, 1))
            Raise(Mini.imgStop, "OnClick", EventArgs.Empty)
            Assert.True(WaitFor(Function() P.playState = WMPLib.WMPPlayState.wmppsStopped, 1))
            ' The Ctrl shortcuts are sent as key-ups: P plays, Down goes to the next track and S
            ' stops.
            CtrlKeyUp(Mini, Keys.P)
            Assert.True(WaitFor(Function() P.playState = WMPLib.WMPPlayState.wmppsPlaying, 1))
            CtrlKeyUp(Mini, Keys.Down)
            Assert.True(WaitFor(Function() Mini.lblTrack.Text.StartsWith("02 Beta"), 1))
            CtrlKeyUp(Mini, Keys.S)
            Assert.True(WaitFor(Function() P.playState = WMPLib.WMPPlayState.wmppsStopped, 1))
            ' A press a quarter of the way along the volume picture: with a client width of 100
            ' the x position is 25, and the volume becomes 25.
            Raise(Mini.PicVol, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, Mini.PicVol.ClientSize.Width \ 4, 1, 0))
            Assert.Equal(25, P.settings.volume)
            ' Pushed past the right edge, the bar docks there upright.
            Mini.Left = Screen.PrimaryScreen.WorkingArea.Right - 20
            ' A press on the background makes the bar check its place; it must then stand upright
            ' against the working area's right edge, and a failure shows its bounds.
            Raise(Mini.picBG, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
            Assert.True(Mini.Height > Mini.Width AndAlso Mini.Right = Screen.PrimaryScreen.WorkingArea.Right, Mini.Bounds.ToString)
            Raise(Mini.imgResize, "OnClick", EventArgs.Empty)
            Assert.True(F.Visible AndAlso Not Mini.Visible)
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' Settings must refuse a missing music folder and a junk folder equal to the music folder, and
    ''' leave settings.ini unchanged on exit. The test then covers the log viewer, the font size and
    ''' clearing the cache.
    ''' </summary>
    <Fact>
    Public Sub SettingsRefuseBadFoldersAndApplySkinFontLogAndCache()
        Dim Home As String = NewHome("NoAutoCheck=True")
        Dim Ini As String = IO.Path.Combine(DataFolder(Home), "settings.ini")
        ' Read before the form starts, so the later comparison shows that nothing done in the
        ' dialog was saved.
        Dim Before As String = IO.File.ReadAllText(Ini)
        Dim F As frmMain = StartMain()
        Dim Said As New List(Of String)
        Dim SkinColour As Color
        Try
            Assert.Equal(SkinBG(2), F.BackColor)
            ' The answer is registered before cmdSettings is clicked below; each Note queues OK
            ' for the message box that the next OK click raises.
            AnswerDialog("frmSettings", Sub(D)
                                            Dim S As frmSettings = D
                                            S.txtMusicFolder.Text = MusicFile(Home, "Missing")
                                            Note(Said) : S.cmdOK.PerformClick()
                                            S.txtMusicFolder.Text = MusicFile(Home, "")
                                            S.txtJunkFolder.Text = S.txtMusicFolder.Text
                                            Note(Said) : S.cmdOK.PerformClick()
                                            ' Index 1 recolours the main form at once, and
                                            ' SkinColour keeps that colour to compare with skin
                                            ' file 3.
                                            S.cmbSkins.SelectedIndex = 1
                                            SkinColour = F.BackColor
                                            S.cmdViewLog.PerformClick()
                                            S.cmdExit.PerformClick()
                                        End Sub)
            ' The fake opener is written and put first on PATH before Settings opens, so View log
            ' reaches it.
            Dim Opened As String = FakeOpener(Home)
            Environment.SetEnvironmentVariable("PATH", IO.Path.Combine(Home, "bin") & ":" & Environment.GetEnvironmentVariable("PATH"))
            F.cmdSettings.PerformClick()
            Assert.True(F.Enabled, "the main window stays disabled after Settings")
            Assert.Equal({"Invalid path. Please correct and try again.", "Junk and Music folders cannot be the same"}, Said)
            Assert.Equal(Before, IO.File.ReadAllText(Ini))
            Assert.Equal(SkinBG(3), SkinColour)
            ' The opener runs as a separate process, so the test waits for its file to appear.
            Assert.True(WaitFor(Function() IO.File.Exists(Opened)))
            Assert.Equal(IO.Path.Combine(DataFolder(Home), "log.txt"), IO.File.ReadAllText(Opened).Trim)
            AnswerDialog("frmSetFontSize", Sub(D)
                                               D.Controls.OfType(Of NumericUpDown).First.Value = 15
                                               ClickButton(D, "OK")
                                           End Sub)
            F.tsmSetFont.PerformClick()
            Assert.Equal(15, F.ListTracksNew.Font.Size)
            ' The font size reaches settings.ini at once, unlike anything set in the Settings
            ' dialog above.
            Assert.Contains("UIFontSize=15", IO.File.ReadAllText(Ini))
            ' Clearing the cache rereads the tags, and the reload finds a new file.
            MakeTrack(MusicFile(Home, "01 Alpha.wav"), "Zed", "First", "Album A", 1)
            MakeTrack(MusicFile(Home, "04 Delta.wav"), "Dan", "Fourth", "Album B", 4)
            F.ClearCacheAndReloadToolStripMenuItem.PerformClick()
            Dim Rows As String() = TrackRows(F)
            Assert.Equal(4, Rows.Length)
            Assert.Contains(Rows, Function(R) R.StartsWith("01 Alpha.wav|") AndAlso R.Contains("|Zed|First|"))
            Assert.Contains(Rows, Function(R) R.StartsWith("04 Delta.wav|") AndAlso R.Contains("|Dan|Fourth|"))
        Finally
            ' Removes exactly the prefix added above, so later tests in this process see their old
            ' PATH.
            Environment.SetEnvironmentVariable("PATH", Environment.GetEnvironmentVariable("PATH").Replace(IO.Path.Combine(Home, "bin") & ":", ""))
            CloseMain(F)
        End Try
    End Sub

    <Fact>
    Public Sub TrayIconNamesTheTrackAndItsMenuDrivesThePlayer()
        Dim Home As String = NewHome()
        Dim F As frmMain = StartMain()
        Try
            Assert.Equal("yPlay2 by Northwind Media", F.TrayIcon.Text)
            F.tsmPlay.PerformClick()
            ' While a track plays, the tooltip carries its name without extension and its
            ' duration.
            Assert.True(WaitFor(Function() F.TrayIcon.Text = "yPlay2 - 01 Alpha (0:03)"))
            F.tsmPlayNext.PerformClick()
            Assert.True(WaitFor(Function() F.TrayIcon.Text = "yPlay2 - 02 Beta (0:03)"))
            F.tsmPause.PerformClick()
            ' Pausing appends " (Paused)" to the same text.
            Assert.True(WaitFor(Function() F.TrayIcon.Text = "yPlay2 - 02 Beta (0:03) (Paused)"))
            F.Hide()
            F.tsmShow.PerformClick()
            Assert.True(F.Visible)
        Finally
            CloseMain(F)
        End Try
        ' Quitting ends the whole process, so it is tried in a driven child once the in-process
        ' form is closed.
        Dim Quit As Process = StartDriver(Home, "TrayQuit")
        Assert.True(EndsBy(Quit, 20), "the tray's Quit did not end the program")
        Assert.Contains("Beginning shutdown", IO.File.ReadAllText(IO.Path.Combine(DataFolder(Home), "log.txt")))
    End Sub

    <Fact>
    Public Sub AboutOpensTheAboutBox()
        NewHome()
        Dim F As frmMain = StartMain()
        Try
            Raise(F.imgAbout, "OnClick", EventArgs.Empty)
            Assert.Contains(Application.OpenForms.Cast(Of Form), Function(A) TypeOf A Is LibLorbetoWin.frmAbout AndAlso A.Visible AndAlso A.Text = "About yPlay2")
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' In a child process, checks that quitting writes the volume, window position, playlists,
    ''' cache and log. It also checks that quitting opens the update that Settings downloaded.
    ''' </summary>
    <Fact>
    Public Sub QuitSavesEverythingAndStartsADownloadedUpdate()
        ' A local HTTP server answers the two paths the update check asks for.
        Dim Server As Net.HttpListener = ServeFiles(New Dictionary(Of String, String) From {{"/yPlay2.txt", "99.0"}, {"/yPlay2Upd.exe", "new"}}, New List(Of String))
        Dim Home As String = NewHome("NoAutoCheck=True" & vbLf & "UpdateServer=" & Server.Prefixes(0))
        Dim Data As String = DataFolder(Home)
        Dim Opened As String = FakeOpener(Home)
        ' The child is awaited before the server closes, because the child downloads from it.
        Dim Ended As Boolean = EndsBy(StartDriver(Home, "Quit"), 30)
        Server.Close()
        Assert.True(Ended, "Quit did not end the program")
        Dim Ini As String = IO.File.ReadAllText(IO.Path.Combine(Data, "settings.ini"))
        ' The Quit step pressed the volume bar one pixel from its left edge, which is saved as 0.
        Assert.Contains("VolPercent=0", Ini)
        Assert.Contains("YP2MainLeft=123", Ini)
        Assert.Contains("YP2MainTop=45", Ini)
        ' The step deleted these three files just before quitting, so finding them shows that the
        ' quit wrote them again.
        Assert.Contains("All tracks", IO.File.ReadAllText(IO.Path.Combine(Data, "Playlist.xml")))
        Assert.Contains(MusicFile(Home, "01 Alpha.wav"), IO.File.ReadAllText(IO.Path.Combine(Data, "yPlay2Cache.xml")))
        Assert.Contains("Writing logs", IO.File.ReadAllText(IO.Path.Combine(Data, "log.txt")))
        ' The fake opener was asked to open the update downloaded into the data folder.
        Assert.Equal(IO.Path.Combine(Data, "yPlay2Upd.exe"), IO.File.ReadAllText(Opened).Trim)
    End Sub

    ' Steps the driven child (AppDriver) takes; each gets the main form before it is run.

    Friend Shared Sub HelpAnswered(F As frmMain)
        AnswerDialog("MessageBoxForm", Sub(D)
                                           Console.Write(GetMember(D, "msgbox_text"))
                                           ClickButton(D, "OK")
                                       End Sub)
    End Sub

    Friend Shared Sub TrayQuit(F As frmMain)
        ' Shown fires once the form is on screen, so the tray's Exit acts on a fully started
        ' program.
        AddHandler F.Shown, Sub() F.tsmExit.PerformClick()
    End Sub

    Friend Shared Sub Quit(F As frmMain)
        AddHandler F.Shown, Sub()
                                Raise(F.PicVol, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 1, F.PicVol.ClientSize.Height, 0))
                                F.Location = New Point(123, 45)
                                ' The first message box is answered Yes, after OK has been queued
                                ' for the one that follows it.
                                AnswerDialog("MessageBoxForm", Sub(D)
                                                                   AnswerMessageBox("OK")
                                                                   ClickButton(D, "Yes")
                                                               End Sub)
                                AnswerDialog("frmSettings", Sub(D) CType(D, frmSettings).cmdCheckForUpdate.PerformClick())
                                F.cmdSettings.PerformClick()
                                ' HOME is the child's own Home, set by StartDriver.
                                For Each Name As String In {"Playlist.xml", "yPlay2Cache.xml", "log.txt"}
                                    IO.File.Delete(IO.Path.Combine(DataFolder(Environment.GetEnvironmentVariable("HOME")), Name))
                                Next
                                F.tsmQuit.PerformClick()
                            End Sub
    End Sub

End Class

''' <summary>
''' Drives the program from outside: a child process of this test program (started with
''' YPLAY2_DRIVE naming a step of AppTests) runs the main form as modStartup does, so what ends
''' the program (ExitProg's End) ends only the child. Also helpers for keys, dialogs and skins.
''' </summary>
Friend Module AppDriver

    ''' <summary>
    ''' Runs one AppTests step by name on a new main form before its message loop starts, so the
    ''' step can hook events such as Shown. The lookup needs NonPublic and Static because the steps
    ''' are Friend Shared.
    ''' </summary>
    Friend Function Drive(StepName As String) As Integer
        Dim F As New frmMain
        GetType(AppTests).GetMethod(StepName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {F})
        Application.Run(F)
        Return 1
    End Function

    ''' <summary>
    ''' Starts the driven child under another name, as the single-instance check would otherwise
    ''' take this test program for a running player. Its output is redirected.
    ''' </summary>
    Friend Function StartDriver(Home As String, StepName As String, Optional Arguments As String = "") As Process
        ' A fixed name in BinFolder; each start overwrites the copy and its config left from the
        ' previous start.
        Dim Exe As String = IO.Path.Combine(BinFolder, "yPlay2.Driver.exe")
        IO.File.Copy(GetType(AppDriver).Assembly.Location, Exe, True)
        IO.File.Copy(GetType(AppDriver).Assembly.Location & ".config", Exe & ".config", True)
        Dim Info As New ProcessStartInfo("mono", """" & Exe & """ " & Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        ' HOME and XDG_CONFIG_HOME point the child at the test home, so it reads and writes that
        ' data folder.
        Info.EnvironmentVariables("HOME") = Home
        Info.EnvironmentVariables("XDG_CONFIG_HOME") = IO.Path.Combine(Home, ".config")
        ' Mono's path mapping is set to ignore differences of case and separator in file names.
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        Info.EnvironmentVariables("PATH") = IO.Path.Combine(Home, "bin") & ":" & Info.EnvironmentVariables("PATH")
        Info.EnvironmentVariables("YPLAY2_DRIVE") = StepName
        Info.EnvironmentVariables("YPLAY2_TEST") = "(driven, no tests)"
        Return Process.Start(Info)
    End Function

    ''' <summary>
    ''' True when the process ends by itself within the time; otherwise it is killed, so no
    ''' player is left running to take later starts for second instances.
    ''' </summary>
    Friend Function EndsBy(P As Process, Seconds As Integer) As Boolean
        If P.WaitForExit(Seconds * 1000) Then Return True
        ' A killed process yields False, which fails the caller's assertion.
        P.Kill()
        Return False
    End Function

    ''' <summary>
    ''' An xdg-open in Home/bin that only writes what it was asked to open into the file returned.
    ''' </summary>
    Friend Function FakeOpener(Home As String) As String
        Dim Bin As String = IO.Path.Combine(Home, "bin")
        IO.Directory.CreateDirectory(Bin)
        ' Each call appends its first argument as one line, so several opens leave several lines.
        IO.File.WriteAllText(IO.Path.Combine(Bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & Home & "/opened.txt""" & vbLf)
        ' Waiting for chmod makes the script executable before the program can try it.
        Process.Start("chmod", "+x """ & IO.Path.Combine(Bin, "xdg-open") & """").WaitForExit()
        Return IO.Path.Combine(Home, "opened.txt")
    End Function

    ''' <summary>
    ''' Lets go of Key with Ctrl held (the form's KeyUp), as PressCtrl does for KeyDown.
    ''' </summary>
    Friend Sub CtrlKeyUp(F As Form, Key As Keys)
        Dim Keyboard As Object = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim State As Byte() = GetMember(Keyboard, "key_state_table")
        ' The Ctrl entry is set only while OnKeyUp runs, so code reading the keyboard state sees
        ' Ctrl held.
        State(Keys.ControlKey) = &H80
        Raise(F, "OnKeyUp", New KeyEventArgs(Keys.Control Or Key))
        ' Cleared again so that later input does not find Ctrl stuck down.
        State(Keys.ControlKey) = 0
    End Sub

    ''' <summary>
    ''' Answers the next message box with OK, keeping its text in Said.
    ''' </summary>
    Friend Sub Note(Said As List(Of String))
        AnswerDialog("MessageBoxForm", Sub(D)
                                           Said.Add(GetMember(D, "msgbox_text"))
                                           ClickButton(D, "OK")
                                       End Sub)
    End Sub

    ''' <summary>
    ''' The background colour of skin file N: its top-right pixel.
    ''' </summary>
    Friend Function SkinBG(N As Integer) As Color
        Using B As New Bitmap(IO.Path.Combine(BinFolder, "skins", "yPlay2 Skin Files_" & N & ".png"))
            ' The pixel at the right end of row 0 is read; Using then frees the bitmap's file.
            Return B.GetPixel(B.Width - 1, 0)
        End Using
    End Function

End Module
