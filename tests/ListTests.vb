Imports LibLorbetoControls.CustomControls

''' <summary>
''' The track list (columns, sort, filter, select all, shuffle, megabytes) and
''' editing it (add files, clear, M3U out, files and M3U dropped from a file manager).
''' </summary>
Public Class ListTests

    ''' <summary>
    ''' Checks what a playlist's rows show, including cached values, then the column sort and
    ''' unsorted view, the filter, Ctrl+A with its size tooltip, and two kinds of shuffle.
    ''' </summary>
    <Fact>
    Public Sub TrackListShowsSortsFiltersAndShuffles()
        Dim Home As String = NewHome()
        For i As Integer = 4 To 9
            ' 04 Extra lasts one second and 05 to 09 three seconds, adding six Extra files to the
            ' home's three.
            MakeTrack(MusicFile(Home, "0" & i & " Extra.wav"), "Dan", "Extra " & i, "Album C", CUInt(i), If(i = 4, 1, 3))
        Next
        WritePlaylists(Home, "Mix", "03 Gamma.wav", "01 Alpha.wav")
        ' Gamma's cached values differ from its tags, so its row shows them only if the cache is
        ' used.
        IO.File.WriteAllText(IO.Path.Combine(DataFolder(Home), "yPlay2Cache.xml"), "<YPLAYCACHE><ITEM><Title><![CDATA[Cached]]></Title><Artist><![CDATA[Cat]]></Artist><Filename><![CDATA[" &
                             MusicFile(Home, "03 Gamma.wav") & "]]></Filename><Track>3/12</Track><Duration>3</Duration><Rating>7</Rating></ITEM></YPLAYCACHE>")
        Dim F As frmMain = StartMain()
        Try
            ' Row 1 of the playlist list is Mix, with All tracks as row 0 from WritePlaylists.
            ClickRow(F.ListNew, 1)
            Dim Today As String = Format(Now, "yyyy-MM-dd")
            ' Gamma shows the cached title, track 3/12 and rating 7 with no bitrate; Alpha's
            ' values come from its tags: bitrate 1411, track 001, no rating.
            Assert.Equal({"03 Gamma.wav|" & Today & "|0.52 mb|0:03||Cat|Cached||3/12|7", "01 Alpha.wav|" & Today & "|0.52 mb|0:03|1411|Ann|First|Album A|001|"}, TrackRows(F))
            ' Column 5 holds the artist, and Ann sorts before Cat.
            ClickHeader(F.ListTracksNew, 5)
            Assert.StartsWith("01 Alpha.wav", TrackRows(F)(0))
            F.ShowUnsortedListToolStripMenuItem.PerformClick()
            Assert.StartsWith("03 Gamma.wav", TrackRows(F)(0))

            ClickRow(F.ListNew, 0)
            Assert.Equal(9, F.ListTracksNew.Count)
            Assert.Contains(TrackRows(F), Function(R) R.StartsWith("04 Extra.wav|" & Today & "|0.17 mb|0:01|"))
            F.txtFilter.Text = "extra"
            ' The lowercase filter still finds all six Extra files; the wait allows for the filter
            ' applying later.
            Assert.True(WaitFor(Function() F.ListTracksNew.Count = 6))
            F.cmdClearFilter.PerformClick()
            Assert.Equal(9, F.ListTracksNew.Count)

            PressCtrl(F, Keys.A)
            Assert.Equal(9, F.ListTracksNew.SelectedItems.Count)
            ' Eight three-second files at 0.52 mb plus the one-second 04 Extra at 0.17 mb make
            ' 4.33 mb, both shown and selected.
            Assert.True(WaitFor(Function() F.ToolTip1.GetToolTip(F.imgAbout) = "About yPlay. Shown: 4.33mb Selected: 4.33mb"))

            ClickRow(F.ListTracksNew, 4)
            ' Row 4 plays, and the shuffle below must move it to the top.
            F.cmdPlay.PerformClick()
            Dim Before As String() = TrackRows(F)
            Dim Shuffled As String() = Before
            ' The shuffle is seeded by the second, so one that happens to keep the order is tried
            ' again in the next second.
            For N As Integer = 1 To 3
                If N > 1 Then Pump(1100)
                F.tsmRandomise.PerformClick()
                Shuffled = TrackRows(F)
                If Not Shuffled.Skip(1).SequenceEqual(Before.Where(Function(R, i) i <> 4)) Then Exit For
            Next
            Assert.Equal(Before(4), Shuffled(0))
            Assert.NotEqual(Before.Where(Function(R, i) i <> 4), Shuffled.Skip(1))
            ' Same rows, only reordered.
            Assert.Equal(Before.OrderBy(Function(R) R), Shuffled.OrderBy(Function(R) R))
            ' Every remaining row can be drawn, so the last row does not always land first.
            Dim LastStaysFirst As Boolean = True
            For N As Integer = 1 To 4
                If N > 1 Then Pump(1100)
                Dim LastRow As String = TrackRows(F).Last
                ' Shuffles the list directly, with no playing row moved to the top.
                modSubs.RandomiseListview(F.ListTracksNew)
                LastStaysFirst = TrackRows(F)(0) = LastRow
                If Not LastStaysFirst Then Exit For
            Next
            Assert.False(LastStaysFirst)
            Dim Plain As New ListView
            ' With a thousand rows, a shuffle that can draw any row will rarely leave 999 first.
            Plain.Items.AddRange(Enumerable.Range(0, 1000).Select(Function(I) New ListViewItem(CStr(I))).ToArray)
            modSubs.RandomiseListview(Plain)
            Assert.NotEqual("999", Plain.Items(0).Text)
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' Adds files through the open dialog, clears the list, writes an M3U and takes dropped files
    ''' and playlists.
    ''' </summary>
    <Fact>
    Public Sub ListEditingAddsClearsWritesAndTakesDrops()
        Dim Home As String = NewHome()
        Dim X As String = IO.Path.Combine(Home, "X Song.wav"), Y As String = IO.Path.Combine(Home, "Y Song.wav"), M3U As String = IO.Path.Combine(Home, "Out.m3u")
        MakeTrack(X, "Xa", "Ex", "Al", 1)
        MakeTrack(Y, "Ya", "Why", "Al", 2)
        Dim F As frmMain = StartMain()
        Try
            ' Two files named in one answer, Y first; they are listed after the music tracks as X
            ' then Y.
            AnswerFileDialog("""" & Y & """ """ & X & """", "Open")
            F.tsmOpenFile.PerformClick()
            Assert.Equal({"01 Alpha.wav", "02 Beta.wav", "03 Gamma.wav", "X Song.wav", "Y Song.wav"}, TrackFiles(F).Select(AddressOf IO.Path.GetFileName))
            ' Adding files leaves the current file unchanged.
            Assert.Equal(MusicFile(Home, "01 Alpha.wav"), GetMember(F, "CurrentFile"))
            F.tsmClearList.PerformClick()
            Assert.Equal(0, F.ListTracksNew.Count)
            AnswerFileDialog(X, "Open")
            F.tsmClearAndAdd.PerformClick()
            Assert.Equal({X}, TrackFiles(F))

            ' After the drop the list holds exactly Y then X, in dropped order, with no second X.
            DropOn(F.ListTracksNew, New DataObject(DataFormats.FileDrop, {Y, X}))
            Assert.Equal({Y, X}, TrackFiles(F))
            ' The first dropped file becomes current, and its name and duration head the window
            ' title.
            Assert.True(WaitFor(Function() CStr(GetMember(F, "CurrentFile")) = Y AndAlso F.Text.StartsWith("Y Song (0:03)")))
            PressCtrl(F, Keys.A)
            AnswerFileDialog(M3U)
            F.tsmMakeM3U.PerformClick()
            ' Each path is preceded by an #EXTINF line with the file name without extension.
            Assert.Equal({"#EXTM3U", "#EXTINF:Y Song", Y, "#EXTINF:X Song", X}, IO.File.ReadAllLines(M3U))

            F.tsmClearList.PerformClick()
            ' Dropping the M3U alone rebuilds the same list, with its first entry current.
            DropOn(F.ListTracksNew, New DataObject(DataFormats.FileDrop, {M3U}))
            Assert.Equal({Y, X}, TrackFiles(F))
            Assert.Equal(Y, GetMember(F, "CurrentFile"))
        Finally
            CloseMain(F)
        End Try
    End Sub

    <Fact>
    Public Sub DroppedM3uFindsRelativeAndMovedEntries()
        Dim Home As String = NewHome()
        Dim Lists As String = IO.Path.Combine(Home, "Lists"), M3U As String = IO.Path.Combine(Home, "Lists", "Old.m3u")
        IO.Directory.CreateDirectory(Lists)
        MakeTrack(IO.Path.Combine(Lists, "Local.wav"), "Lo", "Cal", "Al", 1)
        ' Local.wav has no folder and lies beside the M3U; the Old Music path does not exist.
        IO.File.WriteAllText(M3U, "#EXTM3U" & vbCrLf & "Local.wav" & vbCrLf & "#EXTINF:Beta" & vbCrLf & "Old Music/02 Beta.wav" & vbCrLf)
        Dim F As frmMain = StartMain()
        Try
            DropOn(F.ListTracksNew, New DataObject(DataFormats.FileDrop, {M3U}))
            ' The missing entry is matched to the music folder's file of the same name.
            Assert.Equal({IO.Path.Combine(Lists, "Local.wav"), MusicFile(Home, "02 Beta.wav")}, TrackFiles(F))
        Finally
            CloseMain(F)
        End Try
    End Sub

    ''' <summary>
    ''' A Playlist.xml with "All tracks" on the music folder and one playlist of the given files.
    ''' </summary>
    Friend Shared Sub WritePlaylists(Home As String, Title As String, ParamArray Files As String())
        ' All tracks is a virtual playlist over the music folder with SortOrder 0, and the named
        ' playlist follows with SortOrder 1. An empty Ratings element is left for callers to fill.
        IO.File.WriteAllText(IO.Path.Combine(DataFolder(Home), "Playlist.xml"),
            "<Playlists><Playlist><Title><![CDATA[All tracks]]></Title><IsVirtual>1</IsVirtual><VirtualFolder><![CDATA[" & MusicFile(Home, "") &
            "]]></VirtualFolder><SortOrder>0</SortOrder></Playlist><Playlist><Title><![CDATA[" & Title & "]]></Title><SortOrder>1</SortOrder><Filenames>" &
            String.Concat(Files.Select(Function(N) "<File>" & N & "</File>")) & "</Filenames></Playlist></Playlists><Ratings></Ratings>")
    End Sub

End Class

''' <summary>
''' What a user does with the mouse and keys on the program's lists and dialogs under Mono.
''' </summary>
