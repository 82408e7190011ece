''' <summary>
''' What the player keeps in its data folder and reads back at the next start (cache, playlists
''' and ratings, bookmarks, imported version 1 playlists), and the update check.
''' </summary>
Public Class PersistenceTests

    ''' <summary>
    ''' Saving the cache and then rewriting the first file's tags on disk shows where the second
    ''' start gets its rows from. If it read the files again, row 0 would show Zed and Changed; the
    ''' assertions expect the cached Ann and First instead.
    ''' </summary>
    <Fact>
    Public Sub CacheSavedOnQuitIsReadAtTheNextStart()
        Dim Home As String = NewHome()
        Dim F As frmMain = StartMain()
        Try
            ' The cache is saved directly, so yPlay2Cache.xml holds the first track's title before
            ' the file on disk is changed below.
            GetMember(F, "cCache").Save()
        Finally
            CloseMain(F)
        End Try
        ' The title is kept as CDATA text. Finding "First" here proves the tags as read at this
        ' start reached the file.
        Assert.Contains("<![CDATA[First]]>", IO.File.ReadAllText(IO.Path.Combine(DataFolder(Home), "yPlay2Cache.xml")))
        ' This rewrites 01 Alpha.wav with artist Zed, title Changed, album Album Z and track 9,
        ' while the cache still holds Ann, First, Album A and 1.
        MakeTrack(MusicFile(Home, "01 Alpha.wav"), "Zed", "Changed", "Album Z", 9)
        F = StartMain()
        Try
            ' Rows are the cell texts joined by "|". Both rows still carry the cached tags, so the
            ' changed file was not read again.
            Assert.Contains("|Ann|First|Album A|001|", TrackRows(F)(0))
            Assert.Contains("|Bob|Second|Album A|002|", TrackRows(F)(1))
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' The rating and the new playlist are made in one run and both must come back at the next
    ''' start. The rating must also reach the rating label once that track plays.
    ''' </summary>
    <Fact>
    Public Sub NewPlaylistAndRatingAreReadBackAtTheNextStart()
        Dim Home As String = NewHome()
        Dim F As frmMain = StartMain()
        Try
            F.ListTracksNew.FocusRow(F.ListTracksNew.Items(1), True)
            ' Item index 6 of the Rate selected menu gives the rating 7 that ends row 1's text.
            F.RateSelectedToolStripMenuItem.DropDownItems(6).PerformClick()
            Assert.EndsWith("|Second|Album A|002|7", TrackRows(F)(1))
            ' The answer is armed before the click, because PerformClick returns only after the
            ' input box the item opens has been closed.
            AnswerInput("Road Trip")
            F.NewPlaylistToolStripMenuItem.PerformClick()
            Assert.Equal("Road Trip", F.ListNew.Items(1).Cells(0).Text)
        Finally
            CloseMain(F)
        End Try
        F = StartMain()
        Try
            ' A playlist with no tracks shows "-" rather than a count, as "Road Trip|-" against
            ' "All tracks|3".
            Assert.Equal({"All tracks|3", "Road Trip|-"}, PlaylistRows(F))
            F.ListTracksNew.FocusRow(F.ListTracksNew.Items(1), True)
            F.cmdPlay.PerformClick()
            ' The label is set only once playback has started, so it is polled rather than read
            ' right after the click.
            Assert.True(WaitFor(Function() F.lblRating.Text = "7"), "rating shown: " & F.lblRating.Text)
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' The two bookmarks at 2.2 and 12.2 seconds are listed after the restart as "0:02" and "0:12",
    ''' so the list shows whole seconds with the fraction dropped.
    ''' </summary>
    <Fact>
    Public Sub BookmarkIsKeptListedJumpedToAndDeleted()
        Dim Home As String = NewHome(Tracks:={})
        ' The last argument is the length in seconds: a 20-second track, so both bookmark
        ' positions fall inside it.
        MakeTrack(MusicFile(Home, "Long.wav"), "Ann", "Long", "Album A", 1, 20)
        ' bookmarks.ini in the data folder keeps a per-file count, as in "Long.wav_count=1".
        Dim Ini As String = IO.Path.Combine(DataFolder(Home), "bookmarks.ini")
        Dim F As frmMain = StartMain()
        Try
            Dim P As WMPLib.WindowsMediaPlayer = GetMember(F, "Player")
            F.cmdPlay.PerformClick()
            Assert.True(WaitFor(Function() P.playState = WMPLib.WMPPlayState.wmppsPlaying))
            ' The position is set on the player itself while it plays, so each Set Bookmark click
            ' records that position.
            P.controls.currentPosition = 2.2
            F.tsmSetBookmark.PerformClick()
            P.controls.currentPosition = 12.2
            F.tsmSetBookmark.PerformClick()
        Finally
            CloseMain(F)
        End Try
        F = StartMain()
        Try
            Dim P As WMPLib.WindowsMediaPlayer = GetMember(F, "Player")
            Dim BM As frmBookmarks = GetMember(F, "fBM")
            F.cmdPlay.PerformClick()
            Assert.True(WaitFor(Function() P.playState = WMPLib.WMPPlayState.wmppsPlaying))
            Assert.Equal({"0:02", "0:12"}, BM.lstBM.Items.Cast(Of String).ToArray)
            ' The first Next lands within half a second of the 12-second mark. The second Next
            ' goes back to the 2-second mark.
            F.tsmNextBookmark.PerformClick()
            Assert.InRange(P.controls.currentPosition, 12.0, 12.5)
            F.tsmNextBookmark.PerformClick()
            Assert.InRange(P.controls.currentPosition, 2.0, 2.5)
            F.tsmListBookmarks.PerformClick()
            Assert.True(BM.Visible)
            ' The Yes is armed before Delete because the delete confirmation is modal. Afterwards
            ' only "0:12" is left.
            AnswerMessageBox("Yes")
            BM.cmdDelete.PerformClick()
            Assert.Equal({"0:12"}, BM.lstBM.Items.Cast(Of String).ToArray)
            ' The file is read before CloseMain, so the deletion is written to bookmarks.ini at
            ' once, not only at quit.
            Assert.Contains("Long.wav_count=1", IO.File.ReadAllText(Ini))
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' In the version 1 files, settings.ini titles playlist 1 and playlist.txt holds "N:entry"
    ''' lines. An entry is a bare file name, a full path, or "*" followed by a folder. The untitled
    ''' playlist 2 becomes "Playlist 2", and its folder line lists the three tracks, giving
    ''' "Playlist 2|3".
    ''' </summary>
    <Fact>
    Public Sub ImportVersion1PlaylistsShowsAndKeepsThem()
        Dim Home As String = NewHome()
        Dim Old As String = IO.Path.Combine(Home, "yPlay")
        IO.Directory.CreateDirectory(Old)
        IO.File.WriteAllText(IO.Path.Combine(Old, "settings.ini"), "PlaylistTitle1=Road Trip" & vbCrLf)
        IO.File.WriteAllText(IO.Path.Combine(Old, "playlist.txt"), "1:02 Beta.wav" & vbCrLf & "1:" & MusicFile(Home, "03 Gamma.wav") & vbCrLf &
                             "2:*" & IO.Path.Combine(Home, "My Music") & vbCrLf)
        Dim Expected As String() = {"All tracks|3", "Road Trip|2", "Playlist 2|3"}
        Dim F As frmMain = StartMain()
        Try
            ' The file dialog answer is armed inside the message box handler, before Yes is
            ' clicked, because the file dialog opens only after that Yes.
            AnswerDialog("MessageBoxForm", Sub(D)
                                               AnswerFileDialog(IO.Path.Combine(Old, "playlist.txt"), "Open")
                                               ClickButton(D, "Yes")
                                           End Sub)
            F.ImportYPlay1PlaylistsToolStripMenuItem.PerformClick()
            Assert.Equal(Expected, PlaylistRows(F))
            ' The old playlists' own edits find the songs they loaded, and a song that ends one
            ' playlist and starts a later one is saved in both.
            Dim Old1 As New clsPlayListsOld
            ' The old playlist object is loaded from the same playlist.txt that the import read.
            Old1.LoadPL(IO.Path.Combine(Old, "playlist.txt"))
            Old1.AddToPL(1, MusicFile(Home, "03 Gamma.wav"))
            ' Playlist 1 held 02 Beta.wav and Gamma's full path. Adding Gamma again and removing
            ' Beta leaves exactly one Gamma entry, so adding a path already in the list does not
            ' repeat it.
            Old1.RemoveFromPL(1, "02 Beta.wav")
            Assert.Equal({MusicFile(Home, "03 Gamma.wav")}, Old1.PL(1).Cast(Of String))
            Old1.AddToPL(1, "04 Delta.wav")
            Old1.AddToPL(3, "04 Delta.wav")
            ' SavePL writes playlist.txt into the data folder, not back into the version 1 folder
            ' it was loaded from.
            Old1.SavePL()
            Assert.Contains("3:04 Delta.wav", IO.File.ReadAllText(IO.Path.Combine(DataFolder(Home), "playlist.txt")))
            ' A playlist file that cannot be written is reported.
            Assert.False(New clsPlaylists().Save(Old))
        Finally
            CloseMain(F)
        End Try
        F = StartMain()
        Try
            ' The imported playlists and their counts are read back unchanged at the next start.
            Assert.Equal(Expected, PlaylistRows(F))
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' The update check on start asks only for the version file and records LastUpdateCheck. The
    ''' check from Settings asks first, then on Yes downloads the update into the data folder and
    ''' records it as RunOnExit.
    ''' </summary>
    <Fact>
    Public Sub UpdateCheckOnStartIsSilentAndFromSettingsDownloadsTheUpdate()
        Dim Asked As New List(Of String)
        ' The server answers each listed path with its text and adds every requested path to
        ' Asked.
        Dim Server As Net.HttpListener = ServeFiles(New Dictionary(Of String, String) From {{"/yPlay2.txt", "99.0"}, {"/yPlay2Upd.exe", "new version"}}, Asked)
        Dim Home As String = NewHome("UpdateServer=" & Server.Prefixes(0))
        Dim Update As String = IO.Path.Combine(DataFolder(Home), "yPlay2Upd.exe")
        Dim F As frmMain = StartMain()
        Try
            Assert.True(WaitFor(Function() Asked.Contains("/yPlay2.txt")), "no check on start")
            ' The pause gives any download request time to arrive, so Asked holding only the
            ' version file shows that no download was made on start.
            Pump(300)
            Assert.Equal({"/yPlay2.txt"}, Asked)
            Assert.False(IO.File.Exists(Update))
            Assert.Contains("LastUpdateCheck=", IO.File.ReadAllText(IO.Path.Combine(DataFolder(Home), "settings.ini")))
            ' The settings dialog is answered from inside: Check for update opens a message box,
            ' Yes starts the download, and an OK is armed for the message box that follows.
            AnswerDialog("frmSettings", Sub(S)
                                            AnswerDialog("MessageBoxForm", Sub(D)
                                                                               ClickButton(D, "Yes")
                                                                               AnswerMessageBox("OK")
                                                                           End Sub)
                                            DirectCast(S, frmSettings).cmdCheckForUpdate.PerformClick()
                                        End Sub)
            F.cmdSettings.PerformClick()
            Assert.Equal("new version", IO.File.ReadAllText(Update))
            ' The downloaded file's path is what the form keeps in RunOnExit.
            Assert.Equal(Update, GetMember(F, "RunOnExit"))
        Finally
            CloseMain(F)
            ' The server is closed after the form, so no request made while closing meets a closed
            ' listener.
            Server.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A command-line run with --exit must leave Playlist.xml and the cache exactly as the earlier
    ''' run saved them. Their texts are read before the child starts and compared after it ends.
    ''' </summary>
    <Fact>
    Public Sub CommandLineRunLeavesPlaylistsRatingsAndCacheAsTheyWere()
        Dim Home As String = NewHome()
        Dim Files As String() = {IO.Path.Combine(DataFolder(Home), "Playlist.xml"), IO.Path.Combine(DataFolder(Home), "yPlay2Cache.xml")}
        Dim F As frmMain = StartMain()
        Try
            F.ListTracksNew.FocusRow(F.ListTracksNew.Items(1), True)
            F.RateSelectedToolStripMenuItem.DropDownItems(6).PerformClick()
            GetMember(F, "cPlaylists").Save()
            GetMember(F, "cCache").Save()
        Finally
            CloseMain(F)
        End Try
        Dim Saved As String() = Files.Select(Function(N) IO.File.ReadAllText(N)).ToArray
        Assert.Contains("<Score>7</Score>", Saved(0))
        ' The player runs as a separate mono process with the same home, so it uses the same data
        ' folder.
        Dim Child As Process = StartTests.StartProgram(Home, "--exit """ & MusicFile(Home, "01 Alpha.wav") & """")
        Assert.True(Child.WaitForExit(30000), "the player did not quit")
        ' The log line shows the child reached its exit, so the equal files below are not just the
        ' result of a run that never started.
        Assert.Contains("Exiting program", IO.File.ReadAllText(IO.Path.Combine(DataFolder(Home), "log.txt")))
        Assert.Equal(Saved, Files.Select(Function(N) IO.File.ReadAllText(N)).ToArray)
    End Sub

End Class

''' <summary>
''' Answers for the dialogs Mono shows: an InputBox is a plain Form (type name "Form") with one
''' TextBox; an Open/Save file dialog is a "DialogForm" whose file name ComboBox shows the
''' offered name. And a small web server on 127.0.0.1 for the update check.
''' </summary>
